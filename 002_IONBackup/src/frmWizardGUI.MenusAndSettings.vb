Option Strict On
Option Explicit On

Imports System.IO
Imports Dart.PowerTCP.Zip
Imports System.Reflection
Imports Microsoft.Win32
Imports System.Threading
Imports System.ServiceProcess
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.FileIO

Partial Public Class frmWizardGUI
    Inherits System.Windows.Forms.Form

    ' <summary>
    ' 	Occurs when the sizes are completely tallied and ready for display
    ' </summary>
    ' <param name="lngSize"></param>
    ' <param name="intFileCount"></param>
    ' <remarks>
    ' 	These tallys include size information from all of the database tables
    ' 	or tables or whatever is checked in the tree control
    ' </remarks>
    Private Sub utvWhat_CheckedNodesSizeUpdated(ByRef lngSize As Long, ByVal intFileCount As Integer) Handles utvWhat.CheckedNodesSizeUpdated

        Try
            'update the gui from the main thread, not the worker thread
            If Me.InvokeRequired Then
                ' The event is raised from a worker thread. Invoke runs each update on the UI
                ' thread and blocks the worker until it is done. The two values are applied in two
                ' separate calls, so size and count are updated one after the other.
                Dim objPopulateTextBox As New PopulateTextBoxWithMegaBytes_Delegate(AddressOf PopulateTextBoxWithMegaBytes)
                Dim objUpdateTextBoxWithFormattedNumber As New UpdateTextBoxTextWithFormattedNumber_Delegate(AddressOf UpdateTextBoxWithFormattedNumber)

                ' Invoke passes its arguments in an object array, so lngSize reaches the delegate
                ' by value despite the ByRef parameter.
                Me.Invoke(objPopulateTextBox, txtWhatFileSize, lngSize)
                Me.Invoke(objUpdateTextBoxWithFormattedNumber, txtWhatFileCount, intFileCount)
            Else
                'set the size property of the textbox that displays the total size of
                '   the checked tables
                PopulateTextBoxWithMegaBytes(txtWhatFileSize, lngSize)
                UpdateTextBoxWithFormattedNumber(txtWhatFileCount, intFileCount)
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try

    End Sub

    Private Sub PurgeOldMessagesFromCollection()
        Dim intIndex As Integer

        ' Walking from the end means a removal only shifts items that have already been checked.
        For intIndex = (m_colMessageReplies.Count - 1) To 0 Step -1
            'remove any messages received in an earlier hour
            'they aren't relevant anymore
            If DateDiff(DateInterval.Hour, m_colMessageReplies.Item(intIndex).DateReceived, Date.Now) <> 0 Then
                ' Removal goes by the MessageType key, not by index, so each MessageType is
                ' expected to appear at most once in the collection.
                m_colMessageReplies.Remove(m_colMessageReplies.Item(intIndex).MessageType)
            End If
        Next
    End Sub

    Private Sub tsmiAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiAbout.Click
        Try
            Dim frmAbout As New frmAbout()

            'show about dialog
            frmAbout.ShowDialog(Me)

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub mnuCompactDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiCompactDatabase.Click

        ' Created outside the Try so both the Catch and the Finally can reach it.
        Dim frmProgress As New frmProgress("Compacting database...")

        Try
            'show the progress indicator
            frmProgress.pbrProgress.Style = ProgressBarStyle.Marquee
            frmProgress.Show(Me)
            Application.DoEvents()

            Application.DoEvents()

            'close the progress indicator
            frmProgress.Close()
            Application.DoEvents()

            'show that the compact is done
            MessageBox.Show("Database compact completed!", "Compacter!", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ' Closing here keeps a failed run from leaving the progress window open.
            frmProgress.Close()

            'just log exception and move on
            g_objLogger.Log(ex, "")

            'display the error message
            DisplayAndHandleException(ex, True)
        Finally
            frmProgress = Nothing
        End Try

    End Sub

    Private Sub btnGlobalExcludeRuleRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGlobalExcludeRuleRemove.Click

        Try
            If lvwGlobalExcludeRules.SelectedItems.Count = 0 Then
                MessageBox.Show("You must select an item to remove", "Remove", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                'used to prevent processing multiple events
                lvwGlobalExcludeRules.Tag = 1

                'delete the exclude rule
                Dim objGlobalExcludeRules As New GlobalExcludeRules(m_rmsIONengine)
                ' The rule ID is kept in the item's Tag. CInt throws on a non-numeric Tag, and
                ' that lands in the Catch with the list left unchanged.
                objGlobalExcludeRules.SetByID(CInt(lvwGlobalExcludeRules.SelectedItems.Item(0).Tag))
                ' The stored rule is deleted before the list item is removed. If the delete fails,
                ' the rule stays visible.
                objGlobalExcludeRules.Delete()

                'remove the item from the list
                lvwGlobalExcludeRules.SelectedItems.Item(0).Remove()
            End If

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try

    End Sub

    Private Sub tsmiFileShutdown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiFileShutdown.Click
        Try
            ' Delegates to the tray handler so the File menu and the tray shut down the same way.
            tsmiTrayShutdown_Click(sender, e)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub tsmiFileMinimizeToTray_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiFileMinimizeToTray.Click
        Try
            Me.Close()
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub RestartIONclientOnly()
        Dim myProcess As Process
        Dim myProcessInfo As System.Diagnostics.ProcessStartInfo 'we need the processStartInfo Structure

        ' Set before Close so the flag is already True while the form's closing events run.
        m_blnClientOnlyRestart = True

        'close ion
        Me.Close()

        'determine where to find the restarter and create a new process for it
        '        new process startinfo object
        myProcessInfo = New System.Diagnostics.ProcessStartInfo()
        'set the directory 
        myProcessInfo.WorkingDirectory = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location)
        'set the arguments 
        myProcessInfo.Arguments = "/s" 'virtually no arguments necessary now
        'set the executable file
        myProcessInfo.FileName = "ION Client Restarter.exe"
        ' Close does not end the process, so execution continues here and the restarter is
        ' launched after the window has closed.
        myProcess = System.Diagnostics.Process.Start(myProcessInfo)

    End Sub

    Private Sub tsmiFileRestartClientOnly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiFileRestartClientOnly.Click

        Try

            'give the UI a chance to refresh before going into a worker method that 
            '   locks up the UI
            DoEventsAndChill(50)

            'restart ION
            RestartIONclientOnly()

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        Finally

        End Try

    End Sub

    Private Sub tsmiFileRestartION_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiFileRestartION.Click

        Try
            ' Delegates to the tray handler so both menus restart the same way.
            tsmiTrayRestart_Click(sender, e)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try

    End Sub

    Private Sub upbSavedJobsClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbSavedJobsClose.Click
        Try
            'hide the 'SavedJobs' tab
            CloseTab(tabSavedJobs)
        Catch ex As Exception
            'just log exception and move on
            g_objLogger.Log(ex, "")

            'display the error message
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub btnGSNotificationAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEmailNotificationAdd.Click
        Dim frmAddEmail As frmAddEmail
        Dim lviItem As ListViewItem

        Try

            'don't let people add more than three emails addresses
            If lvwEmailNotificationAddresses.Items.Count >= 3 Then
                MessageBox.Show("You can only have up to three email addresses for email notifications.", "Too much!", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Sub
            End If

            frmAddEmail = New frmAddEmail
            If frmAddEmail.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' The contact name is the item text and the email is the first subitem, so the
                ' list view's column order has to match.
                lviItem = lvwEmailNotificationAddresses.Items.Add(frmAddEmail.ContactName)
                lviItem.SubItems.Add(frmAddEmail.ContactEmail)
            End If

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub btnGSNotificationRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEmailNotificationRemove.Click

        Try
            If lvwEmailNotificationAddresses.SelectedItems.Count = 0 Then
                MessageBox.Show("You must select an item to remove", "Goner", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                'remove the item from the list
                lvwEmailNotificationAddresses.SelectedItems.Item(0).Remove()
            End If

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try

    End Sub

    Private Sub chkGSNotificationEnable_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkEmailNotificationEnable.CheckedChanged
        Dim ctlControl As Control

        Try
            'email notifications can be used by someone who runs the product under the "self-service" model and doesn't
            'subscribe to the monitoring service.. however "We are simplifying the new version of ION."  (QUOTE)  So, we
            'have to enforce yet another limitation on the people that try to use ION as a product for free.

            'If the user checks to use email notification let's make sure that the station is monitored, if not let's
            'warn and uncheck the box.
            If chkEmailNotificationEnable.Checked And Not m_objGlobalSettings.Monitored Then
                MessageBox.Show("Only stations that are subscribed to the monitoring service have access to notification email.  If you would like more information on our top-rated monitoring service or would like to evaluate it please send an email to sales@backupvendor.example or contact us at (555) 010-0199.", "Monitoring", MessageBoxButtons.OK, MessageBoxIcon.Information)

                chkEmailNotificationEnable.Checked = False
            End If

            'email notification enables/disables a bunch of controls, let's handle those here
            For Each ctlControl In tabEmailNotificationList.Controls
                ctlControl.Enabled = chkEmailNotificationEnable.Checked
            Next ctlControl

            'email notification enables/disables a bunch of controls, let's handle those here
            For Each ctlControl In tabEmailNotificationPreferences.Controls
                ctlControl.Enabled = chkEmailNotificationEnable.Checked
            Next ctlControl

            For Each ctlControl In grpEmailNotficationAddresses.Controls
                ctlControl.Enabled = chkEmailNotificationEnable.Checked
            Next ctlControl

            For Each ctlControl In grpEmailNotificationSendPreferences.Controls
                ctlControl.Enabled = chkEmailNotificationEnable.Checked
            Next ctlControl

            'since the controls are enabled let's trigger the other options so that the display is set correctly
            If chkEmailNotificationEnable.Checked Then
                chkGSEmailNotificationDaily_CheckedChanged(sender, e)
                chkGSEmailInactivity_CheckedChanged(sender, e)
                optEmailNotificationOptions_CheckedChanged(sender, e)
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub chkGSEmailInactivity_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkEmailInactivity.CheckedChanged

        Try

            nudGSEmailInactivity.Enabled = chkEmailInactivity.Checked

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub chkGSEmailNotificationDaily_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkEmailNotificationDaily.CheckedChanged

        Try
            If chkEmailNotificationDaily.Checked Then
                lblNotificationPreferredTime.Enabled = True
                dtpGSNotificationPreferredTime.Enabled = True
            Else
                lblNotificationPreferredTime.Enabled = False
                dtpGSNotificationPreferredTime.Enabled = False
            End If

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub optSettingStartOptionsRunAsService_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSettingStartOptionsRunAsService.CheckedChanged
        Dim blnNeedToUpdate As Boolean

        Try

            'determine if the user should run ION as a service
            If optSettingStartOptionsRunAsService.Checked And Not IsIONinstalledAsAService() Then
                'need to first install ION as a service before you change the start options
                MessageBox.Show("You must first install ION as a service by going to ""Tools"" and then selecting ""Install as a service""", "At your service", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Unchecking here re-enters this handler with Checked False. That nested call
                ' takes the Else branch, hides the service account controls and re-enables the
                ' other start options.
                optSettingStartOptionsRunAsService.Checked = False
                optSettingStartOptionsAfterLogin.Checked = True
            Else
                'determine if the service account information should be displayed
                blnNeedToUpdate = optSettingStartOptionsRunAsService.Checked
                ' The label's visibility drives four more controls through its VisibleChanged
                ' handler.
                lblSettingsStartupOptionsServiceAccont.Visible = blnNeedToUpdate

                'disable the other startup options
                optSettingStartOptionsAfterLogin.Enabled = Not blnNeedToUpdate
                optSettingStartOptionsManual.Enabled = Not blnNeedToUpdate
            End If


        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try

    End Sub

    Private Sub lblSettingsStartupOptionsServiceAccont_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSettingsStartupOptionsServiceAccont.VisibleChanged
        Try
            ' Visible reads False while any parent is hidden, and VisibleChanged also fires when a
            ' parent is shown or hidden. The four controls are therefore re-synced whenever the
            ' settings page itself appears.
            txtSettingsStartupOptionsServiceAccount.Visible = lblSettingsStartupOptionsServiceAccont.Visible
            lnkSettingsStartupOptionChangeService.Visible = lblSettingsStartupOptionsServiceAccont.Visible
            lblSettingsStartupOptionsStartupType.Visible = lblSettingsStartupOptionsServiceAccont.Visible
            txtSettingsStartupOptionsStartupType.Visible = lblSettingsStartupOptionsServiceAccont.Visible
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub chkSettingsRemoteAccessPrompt_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkSettingsRemoteAccessPrompt.CheckedChanged
        Dim objControl As Control

        Try

            'what this sets the tag to is irrelevant.. what is relevant is that it posts a message to
            'the remote access list view that will start the itemChanged event again in a blocked state
            'making it possible to ignore the event
            lvwSettingsRemoteAccess.Tag = 1

            For Each objControl In grpSettingsRemoteAccessPromptOptions.Controls
                'remote access prompt doesn't enable/disable itsself
                If objControl.Name <> chkSettingsRemoteAccessPrompt.Name Then
                    objControl.Enabled = chkSettingsRemoteAccessPrompt.Checked
                End If
            Next objControl

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub chkGSThrottlingEnabled_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkGSThrottlingEnabled.CheckedChanged
        Dim objControl As Control
        Dim objChildControl As Control

        Try

            'enable the throttling options
            lblGSThrottleSendLimit.Enabled = chkGSThrottlingEnabled.Checked
            nudGSThrottleSendLimit.Enabled = chkGSThrottlingEnabled.Checked
            optGSThrottleNoSchedule.Enabled = chkGSThrottlingEnabled.Checked
            optGSThrottleSchedule.Enabled = chkGSThrottlingEnabled.Checked

            'somewhere below the schedule radio button is unchecked, however when we enable all of these
            'child controls the schedule checkbox gets checked.. right now
            If Not chkGSThrottlingEnabled.Checked Then
                grpThrottleSchedule.Enabled = False

                For Each objControl In grpThrottleSchedule.Controls
                    objControl.Enabled = grpThrottleSchedule.Enabled

                    'go through the child object controls of the group box
                    'the string is always lower case
                    If objControl.GetType.ToString.ToLower.Contains("groupbox") Then
                        For Each objChildControl In objControl.Controls
                            objChildControl.Enabled = grpThrottleSchedule.Enabled
                        Next objChildControl
                    End If
                Next objControl
            End If

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub optGSThrottleSchedule_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optGSThrottleSchedule.CheckedChanged
        Dim objControl As Control
        Dim objChildControl As Control

        Try

            'enable/disable the grpThrottleSchedule based on whether or not the checkbox is checked
            grpThrottleSchedule.Enabled = optGSThrottleSchedule.Checked

            'go through the child controls of the group box
            For Each objControl In grpThrottleSchedule.Controls
                objControl.Enabled = grpThrottleSchedule.Enabled

                'go through the child object controls of the group box
                'the string is always lower case
                If objControl.GetType.ToString.ToLower.Contains("groupbox") Then
                    For Each objChildControl In objControl.Controls
                        objChildControl.Enabled = grpThrottleSchedule.Enabled
                    Next objChildControl
                End If
            Next objControl

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub tsmiSendSupportRequest_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiSendSupportRequest.Click
        Dim strURL As String

        Try
            'supposed to open a browser pointed to a link to send an email, it's blocked enymore by
            'outlook so we have to direct them to a support page
            strURL = "http://www.backupvendor.example/supportrequest.aspx?cid=" & m_objGlobalSettings.FunID
            ' With the default shell execute, a URL opens in the user's default browser.
            Process.Start(strURL)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub tsmiSendErrorLogsToUP_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiSendErrorLogsToUP.Click
        Dim strTempMessage As String

        Try
            'give the user some default text as well as an explanation
            strTempMessage = MessageTranslator.CreateEventLogTransfer

            'send the message to the server
            IONengine.SendMessage(strTempMessage)

            ' Connected is read after queuing the message, so the text shown reflects whether it
            ' could go out right away.
            If IONengine.Connected Then
                MessageBox.Show("Error logs successfully sent to TalroTix.  Thank you.", "Send Error Logs", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("Error logs are queued to be sent but it appears that ION is not currently connected to the TalroTix Server.  Please ensure that you are connected to the internet and try again.  If you receive this message more than once please restart ION and try again.", "Send Error Logs", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub TextBoxes_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles txtStationEasyID.Enter
        Try

            ' CType throws for any sender that is not a TextBox, so only text boxes can be
            ' attached to this handler.
            CType(sender, TextBox).SelectAll()

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub lnkWhatRefreshTreeView_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

    End Sub

    Private Sub btnRunNowClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbRunNowClose.Click

        Try
            'hide the 'RunNow' tab and take the display away
            CloseTab(tabRunNow)
            Application.DoEvents()

            SendCurrentDisplayJobMessageToIONengine("")

            'allow the selection of another job
            cboRunNowJobName.Enabled = True
        Catch ex As Exception
            'just log exception and move on
            g_objLogger.Log(ex, "")

            'display the error message
            DisplayAndHandleException(ex, True)
        Finally
            ' The cursor is reset here whatever happened above.
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub btnRunNowViewSummary_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbRunNowSummary.Click
        Dim objJobProcessingStats As JobProcessingStats
        Dim objBackupRecords As BackupRecords
        Dim objJobViewer As frmJobViewer

        Try

            'show the "View Summary" button as unavailable
            upbRunNowSummary.Enabled = False

            'make sure that we have a job selected
            If cboRunNowJobName.Text = "" Then
                MessageBox.Show("There is currently no job selected to show a summary for.", "Summary", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            'check to see if they have selected a restore job, do not load in-memory stats, instead, load from database
            If cboRunNowJobName.Text = "Restore" And (Not m_colJobProcessingStats.Contains(cboRunNowJobName.Text)) Then
                'make sure they don't change the combo box
                'the choose item message gets set within the SelectedIndexChanged event of the
                'combobox for the checkboxes
                If IsNumeric(cboRunNowJobName.Tag) Then
                    Dim objJobViewerModal As New frmJobViewer(m_rmsIONengine)
                    objJobViewerModal.ShowDialog(Me, CType(cboRunNowJobName.Tag, Integer))
                End If
                Exit Sub
            End If

            'only show it if I have a job processing stats object for the selected job
            If m_colJobProcessingStats.Contains(cboRunNowJobName.Text) Then
                objJobProcessingStats = m_colJobProcessingStats.Item(cboRunNowJobName.Text)

                objJobViewer = New frmJobViewer(m_rmsIONengine)

                'set the backup records object
                objBackupRecords = New BackupRecords(m_rmsIONengine)
                objBackupRecords.SetByID(objJobProcessingStats.OperationID)

                'show the job viewer
                objJobViewer.ShowDialog(Me, objBackupRecords)
            End If
        Catch ex As Exception
            'just log exception and move on
            g_objLogger.Log(ex, "")

            'display the error message
            DisplayAndHandleException(ex, True)
        Finally
            upbRunNowSummary.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub optRestoreDBWindowsAuthentication_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optRestoreDBWindowsAuthentication.CheckedChanged
        Try

            'enable the password and user name based on whether or not we are doing SQL authentication
            txtRestoreSQLPassword.Enabled = optRestoreSQLAuthentication.Checked
            txtRestoreSQLUsername.Enabled = optRestoreSQLAuthentication.Checked

        Catch ex As Exception
            Me.Cursor = Cursors.Default

            'just log exception and move on
            g_objLogger.Log(ex, "")

            'display the error message
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub lnkRestoreDBServerConnect_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkRestoreDBServerConnect.LinkClicked
        Try
            'populate the restore database context menu with the appropriate database names
            PopulateRestoreContextMenuWithDatabases()
        Catch ex As Exception
            Me.Cursor = Cursors.Default

            'just log exception and move on
            g_objLogger.Log(ex, "")

            'display the error message
            DisplayAndHandleException(ex, False)
        End Try
    End Sub

    Private Sub cmsRestoreDatabases_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmsRestoreDatabases.ItemClicked
        Try
            'populate the selected item for the restore database list view
            If lvwRestoreDatabase.SelectedItems.Count > 0 Then
                ' The placeholder entry is not a database name, so clicking it leaves the row
                ' unchanged.
                If e.ClickedItem.Text <> m_strCONTEXT_RESTORE_MSG Then
                    ' SubItems(1) requires each restore row to have at least two columns.
                    lvwRestoreDatabase.SelectedItems(0).SubItems(1).Text = e.ClickedItem.Text
                End If
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default

            'just log exception and move on
            g_objLogger.Log(ex, "")

            'display the error message
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub cboRestoreDatabaseServer_DropDown(ByVal sender As Object, ByVal e As EventArgs) Handles cboRestoreDatabaseServer.DropDown
        Try

            'then populate the dropdown with the available servers
            If cboRestoreDatabaseServer.Items.Count = 0 Then
                PopulateSQLServerCombo(cboRestoreDatabaseServer)
                Application.DoEvents()
            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default

            'just log exception and move on
            g_objLogger.Log(ex, "")

            'display the error message
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

End Class
