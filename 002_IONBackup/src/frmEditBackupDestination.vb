''' <summary>
''' Edits where a backup job writes its runs: the destination folder and whether the run folder
''' name gets a date after the job name. The choices mirror the wizard's "where" page. The job
''' object is changed in place, and only when OK is clicked.
''' </summary>
Public Class frmEditBackupDestination

#Region "Member Variables"

    Private m_objJob As Job
    Private m_rmsIONengine As RemoteStation
    Private m_objWizard As frmWizardGUI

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

        ' The combo lists the date part of each convention, as the wizard's does.
        With cboJobNamingConvention.Items
            .Clear()
            ' Each entry is a full convention with the job-name token removed and the result
            ' trimmed. The list therefore holds only date parts, and GetNamingConvention adds the
            ' token and one space back in front.
            .Add(frmWizardGUI.m_strCONVENTION_JOBNAME_DATE.Replace(frmWizardGUI.m_strCONVENTION_JOBNAME, "").Trim)
            .Add(frmWizardGUI.m_strCONVENTION_JOBNAME_DATE_TIME.Replace(frmWizardGUI.m_strCONVENTION_JOBNAME, "").Trim)
            .Add(frmWizardGUI.m_strCONVENTION_JOBNAME_DATE_24TIME.Replace(frmWizardGUI.m_strCONVENTION_JOBNAME, "").Trim)
            .Add(frmWizardGUI.m_strCONVENTION_JOBNAME_LONGDATE.Replace(frmWizardGUI.m_strCONVENTION_JOBNAME, "").Trim)
            .Add(frmWizardGUI.m_strCONVENTION_JOBNAME_LONGDATE_TIME.Replace(frmWizardGUI.m_strCONVENTION_JOBNAME, "").Trim)
            .Add(frmWizardGUI.m_strCONVENTION_JOBNAME_LONGDATE_24TIME.Replace(frmWizardGUI.m_strCONVENTION_JOBNAME, "").Trim)
        End With

        txtJobDestination.Text = objJob.Destination

        ' A convention of the job name alone (or none) means no date is appended.
        Dim strDatePart As String = objJob.NamingConvention.Replace(frmWizardGUI.m_strCONVENTION_JOBNAME, "").Trim
        If strDatePart = "" Then
            chkJobNameAppendDate.Checked = False
        Else
            chkJobNameAppendDate.Checked = True
            ' A stored date part that matches none of the six listed ones is added to the list. It
            ' can then be shown, and clicking OK saves it unchanged.
            If Not cboJobNamingConvention.Items.Contains(strDatePart) Then cboJobNamingConvention.Items.Add(strDatePart)
            cboJobNamingConvention.Text = strDatePart
        End If
        ' Visibility is also set here because CheckedChanged fires only when the Checked value
        ' actually changes.
        cboJobNamingConvention.Visible = chkJobNameAppendDate.Checked

        ' This call makes sure the preview is filled even if none of the events above fired.
        UpdateExample()

    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Returns the same object that was passed in. After OK it holds the new destination and
    ''' convention; after Cancel it is left as it was.
    ''' </summary>
    Friend ReadOnly Property Job() As Job
        Get
            Return m_objJob
        End Get
    End Property

#End Region

#Region "Event Handlers"

    ''' <summary>
    ''' The preview is rebuilt on every keystroke in the path box and on each format choice. Errors
    ''' are logged and shown through the wizard instead of being raised to the caller.
    ''' </summary>
    Private Sub NamingConventionExampleHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtJobDestination.TextChanged, cboJobNamingConvention.SelectedIndexChanged
        Try
            UpdateExample()
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub chkJobNameAppendDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkJobNameAppendDate.CheckedChanged
        Try
            cboJobNamingConvention.Visible = chkJobNameAppendDate.Checked
            ' When the box is ticked and nothing is selected, the first format is picked. Without
            ' this, GetNamingConvention would see blank text and return the name-only convention
            ' even though the box is ticked.
            If chkJobNameAppendDate.Checked And cboJobNamingConvention.SelectedIndex = -1 Then
                cboJobNamingConvention.SelectedIndex = 0
            End If
            UpdateExample()
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' A folder can be picked only on this station; for another station's engine the path is
    ''' typed.
    ''' </summary>
    Private Sub upbWhereBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbWhereBrowse.Click
        Try
            Dim objLocalGlobals As New GlobalSettings
            ' When there is no engine, it is treated as local and browsing is allowed.
            If m_rmsIONengine IsNot Nothing AndAlso m_rmsIONengine.StationID <> objLocalGlobals.StationID Then
                MessageBox.Show("The folder is on another station, so it cannot be browsed from here.  Please type its path.", "Destination", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim dlgFolder As New FolderBrowserDialog
            dlgFolder.Description = "Select the folder the backups are written to"
            ' The dialog starts at the typed path only if that folder exists on this machine.
            If Directory.Exists(txtJobDestination.Text) Then dlgFolder.SelectedPath = txtJobDestination.Text

            If dlgFolder.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                txtJobDestination.Text = dlgFolder.SelectedPath
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub upbOK_Click(ByVal sender As Object, _
                            ByVal e As System.EventArgs) Handles upbOK.Click
        Try

            ' A blank or whitespace-only path keeps the dialog open and leaves the job untouched.
            If txtJobDestination.Text.Trim = "" Then
                MessageBox.Show("Please choose where the backups are to be written.", "Destination", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtJobDestination.Focus()
                Exit Sub
            End If

            ' The job is changed only after validation passes, so clicking Cancel or failing
            ' validation never changes it.
            m_objJob.Destination = txtJobDestination.Text.Trim
            m_objJob.NamingConvention = GetNamingConvention()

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
        ' Nothing is passed for sender and e; upbCancel_Click does not use them.
        upbCancel_Click(Nothing, Nothing)
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' "[Job Name]" alone, or "[Job Name]" followed by the chosen date part, e.g.
    ''' "[Job Name] - MM_dd_yy".
    ''' </summary>
    Private Function GetNamingConvention() As String
        ' If the box is ticked but the date text is blank, the result falls back to the job name
        ' alone.
        If chkJobNameAppendDate.Checked AndAlso cboJobNamingConvention.Text.Trim <> "" Then
            Return frmWizardGUI.m_strCONVENTION_JOBNAME & " " & cboJobNamingConvention.Text.Trim
        End If
        Return frmWizardGUI.m_strCONVENTION_JOBNAME
    End Function

    Private Sub UpdateExample()
        ' When the path is blank, the preview is cleared rather than built around an empty folder.
        If txtJobDestination.Text.Trim = "" Then
            txtJobExample.Text = ""
        Else
            ' Combines the job's name, the unsaved form values and the current time, so the
            ' preview shows what clicking OK would store.
            txtJobExample.Text = frmWizardGUI.GetExampleOfNamingConvention(m_objJob.Name, GetNamingConvention(), txtJobDestination.Text, Now)
        End If
    End Sub

#End Region

End Class
