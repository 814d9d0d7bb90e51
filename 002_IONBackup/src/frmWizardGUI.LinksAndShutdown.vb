' Event handlers and helpers for the wizard form. They show help text or open help pages in the
' browser, add and edit global exclude rules in a list view, jump the folder tree to a chosen
' special folder, and pick the title logo from the license. They also wait for the engine to
' report Running and run the close sequence: the close is cancelled or allowed from the shutdown
' flags, the tray icon is removed, the engine may be stopped, then station connections end. Almost
' every handler logs an exception and passes it to DisplayAndHandleException rather than letting
' it escape the event.
Option Strict Off
Option Explicit On

Imports ION_Engine.MessageTranslator

Partial Public Class frmWizardGUI
        Inherits System.Windows.Forms.Form

#Region "Help"

#Region "RICH LINK Jumps"

    ''' <summary>
    ''' Shows the license help resource in the shared help message box, with its own caption.
    ''' </summary>
    Private Sub lnkHelpRegistrationHelpChooseLicense_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkHelpRegistrationHelpChooseLicense.LinkClicked

        Try

            ShowHelpMessage("Choose License", My.Resources.HelpRegistrationChooseLicense)

        Catch ex As Exception

            ' The cursor is reset before the error is reported, so a wait cursor left by the
            ' failed call does not stay on screen behind the error dialog.
            Cursor = Cursors.Default

            g_objLogger.Log(ex, "")

            DisplayAndHandleException(ex, True)

        End Try

    End Sub

    Private Sub lnkWhereHelpWithNamingConventions_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

        Try

            ShowHelpMessage("Naming Conventions", My.Resources.HelpBackupNamingConvention)

        Catch ex As Exception

            Cursor = Cursors.Default

            g_objLogger.Log(ex, "")

            DisplayAndHandleException(ex, True)

        End Try

    End Sub

    Private Sub lnkGlobalExcludeRulesHelp_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkGlobalExcludeRulesHelp.LinkClicked

        Try

            ' The help page opens in the default browser through the shell.
            System.Diagnostics.Process.Start("http://www.backupvendor.example/help25/settingsexcludes.aspx")

        Catch ex As Exception

            Cursor = Cursors.Default

            g_objLogger.Log(ex, "")

            ' A failure whose message contains this wording is only logged, not shown to the user.
            ' The check is on message text, so only this exact wording is filtered,
            ' case-insensitively.
            If Not ex.Message.ToLower.Contains("the system cannot find the file specified") Then

                DisplayAndHandleException(ex, True)

            End If

        End Try

    End Sub

    Private Sub lnkBackupSettingsBestPractices_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

        Try

            System.Diagnostics.Process.Start("http://www.backupvendor.example/bestpractices2.aspx")

        Catch ex As Exception

            Cursor = Cursors.Default

            g_objLogger.Log(ex, "")

            If Not ex.Message.ToLower.Contains("the system cannot find the file specified") Then

                DisplayAndHandleException(ex, True)

            End If

        End Try

    End Sub

    ''' <summary>
    ''' Serves two links, both of which bring the welcome tab forward.
    ''' </summary>
    Private Sub lnkWelcomePgMonitorTransfers_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkWelcomePgMonitorTransfers.LinkClicked, lnkIncomingTransferWelcome.LinkClicked

        Try

            ShowTabWelcome()

        Catch ex As Exception

            Cursor = Cursors.Default

            g_objLogger.Log(ex, "")

            DisplayAndHandleException(ex, True)

        End Try

    End Sub

#End Region

#End Region

#Region "Main Form"

    ''' <summary>
    ''' Serves two "about" links and opens the same page for both. Unlike the other browser links it
    ''' leaves the cursor as it is on failure.
    ''' </summary>
    Private Sub lnkMonitoredAboutUs_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkMonitoredAboutUs.LinkClicked, lnkIncomingTransferAbout.LinkClicked

        Try

            System.Diagnostics.Process.Start("http://www.backupvendor.example/about-ION.aspx")

        Catch ex As Exception

            g_objLogger.Log(ex, "")

            If Not ex.Message.ToLower.Contains("the system cannot find the file specified") Then

                DisplayAndHandleException(ex, True)

            End If

        End Try

    End Sub

    Private Sub lnkMonitorAlternateIP_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkMonitorAlternateIP.LinkClicked

        Try

            ShowHelpMessage("Backup Name", My.Resources.HelpAlternateIPAddress)

        Catch ex As Exception

            Cursor = Cursors.Default

            g_objLogger.Log(ex, "")

            DisplayAndHandleException(ex, True)

        End Try

    End Sub

    ''' <summary>
    ''' Picks the banner image from the license type and, for two types, a second flag. Example: a
    ''' registered workstation with CanSend False gets the home image, while with CanSend True it
    ''' gets the workstation image.
    ''' </summary>
    Private Sub AdjustTitleImageAccordingToLicense()

        If m_objGlobalSettings.LicenseType = GlobalSettings.LicenseTypes.Evaluation Then

            picLogo.Image = My.Resources.top_trial

        ElseIf m_objGlobalSettings.LicenseType = GlobalSettings.LicenseTypes.RegisteredWorkstation Then

            If Not m_objGlobalSettings.CanSend Then

                picLogo.Image = My.Resources.top_home

            Else

                picLogo.Image = My.Resources.top_workstation

            End If

        ElseIf m_objGlobalSettings.LicenseType = GlobalSettings.LicenseTypes.RegisteredServer Then

            ' For server licenses the AllowExchange flag chooses between the premium and plain
            ' server images.
            If m_objGlobalSettings.AllowExchange Then

                picLogo.Image = My.Resources.top_server_prem

            Else

                picLogo.Image = My.Resources.top_server

            End If

        ElseIf m_objGlobalSettings.LicenseType = GlobalSettings.LicenseTypes.Reseller Then

            picLogo.Image = My.Resources.top_partner

        ElseIf m_objGlobalSettings.LicenseType = GlobalSettings.LicenseTypes.DataCenter Then

            picLogo.Image = My.Resources.top_datacenter

        Else

            ' Any license type not matched above gets the same trial image as Evaluation.
            picLogo.Image = My.Resources.top_trial

        End If

    End Sub

#Region "Backup Files (adding excludes)"

    ''' <summary>
    ''' Remove and Edit are enabled only while at least one rule is selected. This keeps the edit
    ''' handler from running on an empty selection when it is reached through the buttons.
    ''' </summary>
    Private Sub lvwGlobalExcludeRules_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwGlobalExcludeRules.SelectedIndexChanged

        Try

            If lvwGlobalExcludeRules.SelectedItems.Count > 0 Then

                btnGlobalExcludeRuleRemove.Enabled = True

                btnGlobalExcludeRuleEdit.Enabled = True

            Else

                btnGlobalExcludeRuleRemove.Enabled = False

                btnGlobalExcludeRuleEdit.Enabled = False

            End If

        Catch ex As Exception

            g_objLogger.Log(ex, "")

            DisplayAndHandleException(ex, True)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the add-rule dialog and, on OK, appends a row with three columns: the rule caption,
    ''' the rule value, and an empty third column.
    ''' </summary>
    Private Sub btnGlobalExcludeRuleAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGlobalExcludeRuleAdd.Click

        Try

            ' BeginUpdate is matched by EndUpdate in Finally, so the list repaints even when the
            ' dialog is cancelled or an error occurs.
            lvwGlobalExcludeRules.BeginUpdate()

            Dim objFrmAddExRule As New frmAddExcludeRule

            ' Add the jobFilterRule item to the ListView.
            If objFrmAddExRule.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                ' Tag is set to 1 only when a rule is accepted; a cancelled dialog leaves it
                ' untouched.
                lvwGlobalExcludeRules.Tag = 1

                Dim objNewRule As ListViewItem

                ' These captions are the only link between a row and its rule type. The edit
                ' handler parses them back by lowercase comparison, so any caption change must be
                ' made in both handlers. Equals and any unmatched rule both show "File path is".
                Select Case objFrmAddExRule.Rule

                    Case JobExcludeRules.JobFilterRules.Contains

                        objNewRule = lvwGlobalExcludeRules.Items.Add("File path contains")

                    Case JobExcludeRules.JobFilterRules.DoesntContain

                        objNewRule = lvwGlobalExcludeRules.Items.Add("File path doesn't contain")

                    Case JobExcludeRules.JobFilterRules.EndsWith

                        objNewRule = lvwGlobalExcludeRules.Items.Add("File path ends with")

                    Case JobExcludeRules.JobFilterRules.Equals

                        objNewRule = lvwGlobalExcludeRules.Items.Add("File path is")

                    Case JobExcludeRules.JobFilterRules.StartsWith

                        objNewRule = lvwGlobalExcludeRules.Items.Add("File path starts with")

                    Case Else

                        objNewRule = lvwGlobalExcludeRules.Items.Add("File path is")

                End Select

                ' The value goes in column 1, where the edit handler reads it back with
                ' SubItems(1).
                objNewRule.SubItems.Add(objFrmAddExRule.Value)

                objNewRule.SubItems.Add("")

            End If

            lvwGlobalExcludeRules.Focus()

        Catch ex As Exception

            g_objLogger.Log(ex, "")

            DisplayAndHandleException(ex, True)

        Finally

            lvwGlobalExcludeRules.EndUpdate()

        End Try

    End Sub

    ''' <summary>
    ''' Turns the selected row's caption back into a rule type, opens the dialog prefilled with that
    ''' type and the row's value, and on OK rewrites the row in place.
    ''' </summary>
    Private Sub btnGlobalExcludeRuleEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGlobalExcludeRuleEdit.Click

        Dim enmJobFilterRule As JobExcludeRules.JobFilterRules

        Dim objFrmAddExRule As frmAddExcludeRule

        Try

            lvwGlobalExcludeRules.BeginUpdate()

            ' Exit Sub here is inside the Try, so the Finally still runs EndUpdate and keeps it
            ' matched with the BeginUpdate above.
            If lvwGlobalExcludeRules.SelectedItems.Count = 0 Then

                MessageBox.Show("You must select an item to edit!", "Nope", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Exit Sub

            End If

            objFrmAddExRule = New frmAddExcludeRule

            ' The caption is lowercased and trimmed before matching. Example: "File path ends
            ' with" becomes "file path ends with", which gives EndsWith. A caption matching none
            ' of the cases leaves the rule variable at its default value.
            Select Case lvwGlobalExcludeRules.SelectedItems(0).Text.ToLower.Trim

                Case "file path contains"

                    enmJobFilterRule = JobExcludeRules.JobFilterRules.Contains

                Case "file path doesn't contain"

                    enmJobFilterRule = JobExcludeRules.JobFilterRules.DoesntContain

                Case "file path starts with"

                    enmJobFilterRule = JobExcludeRules.JobFilterRules.StartsWith

                Case "file path ends with"

                    enmJobFilterRule = JobExcludeRules.JobFilterRules.EndsWith

                Case "file path is"

                    enmJobFilterRule = JobExcludeRules.JobFilterRules.Equals

            End Select

            ' The prefill value comes from column 1, which both add and edit write.
            If objFrmAddExRule.ShowDialog(Me, enmJobFilterRule, lvwGlobalExcludeRules.SelectedItems(0).SubItems(1).Text) = Windows.Forms.DialogResult.OK Then

                lvwGlobalExcludeRules.Tag = 1

                Select Case objFrmAddExRule.Rule

                    Case JobExcludeRules.JobFilterRules.Contains

                        lvwGlobalExcludeRules.SelectedItems(0).Text = "File path contains"

                    Case JobExcludeRules.JobFilterRules.DoesntContain

                        lvwGlobalExcludeRules.SelectedItems(0).Text = "File path doesn't contain"

                    Case JobExcludeRules.JobFilterRules.EndsWith

                        lvwGlobalExcludeRules.SelectedItems(0).Text = "File path ends with"

                    Case JobExcludeRules.JobFilterRules.Equals

                        lvwGlobalExcludeRules.SelectedItems(0).Text = "File path is"

                    Case JobExcludeRules.JobFilterRules.StartsWith

                        lvwGlobalExcludeRules.SelectedItems(0).Text = "File path starts with"

                    Case Else

                        lvwGlobalExcludeRules.SelectedItems(0).Text = "File path is"

                End Select

                ' Only the caption and column 1 change; the empty third column added with the row
                ' is kept.
                lvwGlobalExcludeRules.SelectedItems(0).SubItems(1).Text = objFrmAddExRule.Value

            End If

            lvwGlobalExcludeRules.Focus()

        Catch ex As Exception

            g_objLogger.Log(ex, "")

            DisplayAndHandleException(ex, True)

        Finally

            lvwGlobalExcludeRules.EndUpdate()

        End Try

    End Sub

#End Region

#Region "Rich Text Link Jumps"

    ''' <summary>
    ''' Refreshes the rich text links whenever the tab is entered, so they reflect the current
    ''' state.
    ''' </summary>
    Private Sub tabSchedule_Enter(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            RefreshLinksInRichTextBoxes()

        Catch ex As Exception

            g_objLogger.Log(ex, "")

            DisplayAndHandleException(ex, True)

        End Try

    End Sub

    Private Sub tabConfirmation_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabJobConfirm.Enter

        Try

            RefreshLinksInRichTextBoxes()

        Catch ex As Exception

            g_objLogger.Log(ex, "")

            DisplayAndHandleException(ex, True)

        End Try

    End Sub

#End Region

#Region "Jump To (Combo Boxes)"

    ''' <summary>
    ''' Maps the chosen combo entry to a real folder, then expands and scrolls to the matching node
    ''' in the folder tree. The combo is reset to its first entry each time, so the same entry can
    ''' be picked again.
    ''' </summary>
    Private Sub cboSimpleWhatJumpTo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSimpleWhatJumpTo.SelectedIndexChanged

        Try

            Dim objNode As TreeNode, strPath As String

            Cursor = Cursors.WaitCursor

            objNode = Nothing

            strPath = ""

            ' Matching is on the lowercased text, so entries are found regardless of case, but the
            ' wording must match exactly.
            Select Case cboSimpleWhatJumpTo.Text.ToLower

                Case "jump to..."

                    strPath = ""

                    Cursor = Cursors.Default

                Case "desktop"

                    strPath = My.Computer.FileSystem.SpecialDirectories.Desktop

                Case "my documents"

                    strPath = My.Computer.FileSystem.SpecialDirectories.MyDocuments

                Case "my music"

                    strPath = My.Computer.FileSystem.SpecialDirectories.MyMusic

                Case "my pictures"

                    strPath = My.Computer.FileSystem.SpecialDirectories.MyPictures

                Case "all users application data"

                    strPath = My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData

                Case "current user application data"

                    strPath = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData

                Case "programs"

                    strPath = My.Computer.FileSystem.SpecialDirectories.Programs

                Case "program files"

                    strPath = My.Computer.FileSystem.SpecialDirectories.ProgramFiles

                Case "cookies"

                    strPath = System.Environment.GetFolderPath(Environment.SpecialFolder.Cookies)

                Case "favorites"

                    strPath = System.Environment.GetFolderPath(Environment.SpecialFolder.Favorites)

                Case "history"

                    strPath = System.Environment.GetFolderPath(Environment.SpecialFolder.History)

                Case "local application data"

                    strPath = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)

                Case "personal"

                    strPath = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)

                Case "recent"

                    strPath = System.Environment.GetFolderPath(Environment.SpecialFolder.Recent)

                Case "start up"

                    strPath = System.Environment.GetFolderPath(Environment.SpecialFolder.Startup)

                Case "system"

                    strPath = System.Environment.GetFolderPath(Environment.SpecialFolder.System)

                Case "templates"

                    strPath = System.Environment.GetFolderPath(Environment.SpecialFolder.Templates)

                Case Else

                    strPath = ""

                    ' An unknown entry gets this message and then, because its path stays empty,
                    ' the "cannot be found" warning below as well. Empty combo text gets only this
                    ' message, since the next check treats empty text like "jump to...".
                    MessageBox.Show("Cannot find specified location", "Nope", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End Select

            ' Example: "jump to..." gives an empty path and takes this branch, so nothing happens
            ' and no message is shown.
            If (cboSimpleWhatJumpTo.Text.ToLower = "jump to..." Or cboSimpleWhatJumpTo.Text = "") And strPath = "" Then

                ' Get nothing

                objNode = Nothing

            ElseIf strPath = "" Or Not System.IO.Directory.Exists(strPath) Then

                ' This is reached for an unknown entry and for a special folder that does not
                ' exist on this machine, such as a path the system reports but that was never
                ' created.
                MessageBox.Show("This path cannot be found on your computer", "Argh", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                objNode = Nothing

            Else

                ' FindNodeByPath can give no node, and the check below handles that case by doing
                ' nothing.
                objNode = utvWhat.FindNodeByPath(strPath)

            End If

            ' Jump to the node.

            If Not objNode Is Nothing Then

                ' The node is expanded before EnsureVisible so that its children are shown as the
                ' tree scrolls to it.
                objNode.Expand()

                objNode.EnsureVisible()

            End If

            ' Changing SelectedIndex raises this event again. If the first entry is "jump to...",
            ' the second pass finds an empty path and returns without any message.
            cboSimpleWhatJumpTo.SelectedIndex = 0

        Catch ex As Exception

            Cursor = Cursors.Default

            g_objLogger.Log(ex, "")

            DisplayAndHandleException(ex, True)

        Finally

            ' The cursor is reset in Finally because the wait cursor set above must be cleared on
            ' every path, including the early "jump to..." case.
            Cursor = Cursors.Default

        End Try

    End Sub

    ''' <summary>
    ''' Blocks the UI thread until the engine reports Running or the timeout passes, whichever comes
    ''' first. Nothing happens unless the engine is currently Starting.
    ''' </summary>
    Private Sub WaitForIONengineToStart(ByVal intTimeout As Integer, ByVal blnShowProgressForm As Boolean)

        If m_objGlobalSettingsThisMachine.EngineStatus = GlobalSettings.EngineStatuses.Starting Then

            Dim objFrmProgress As New frmProgress("Starting ION engine...")

            If blnShowProgressForm Then

                objFrmProgress.Text = "Vrrrroooom!"

                objFrmProgress.Timeout = intTimeout

                objFrmProgress.pbrProgress.Maximum = intTimeout

                objFrmProgress.Show()

            End If

            ' DoEvents lets the progress form paint before the blocking loop starts.
            Application.DoEvents()

            Dim intTimeCheck As Integer

            intTimeCheck = 0

            ' Each pass sleeps 250 ms, refreshes the settings, then pumps messages. The loop
            ' therefore makes about four checks per unit of intTimeout, which makes intTimeout a
            ' count of seconds.
            While m_objGlobalSettingsThisMachine.EngineStatus <> GlobalSettings.EngineStatuses.Running

                System.Threading.Thread.Sleep(250)

                ' Refresh the settings.

                Try

                    ' A failed refresh is logged as a warning and the loop goes on, so a brief
                    ' read error does not end the wait early.
                    m_objGlobalSettingsThisMachine.Refresh()

                Catch objEx As System.Exception

                    g_objLogger.Log("Error encountered while trying to refresh settings on start-up [" & objEx.Message & "]", EventLogEntryType.Warning)

                End Try

                intTimeCheck += 1

                ' Example: intTimeout 10 allows 41 passes, about 10.25 seconds of sleep plus the
                ' refresh time, before the wait stops even if the engine is not yet Running.
                If intTimeCheck > intTimeout * 4 Then

                    ' Once the timeout has passed stop waiting for the engine to start and display the interface.

                    Exit While

                End If

                Application.DoEvents()

            End While

            ' The bar is filled only when the engine actually reached Running. After a timeout it
            ' is left as it was.
            If m_objGlobalSettingsThisMachine.EngineStatus = GlobalSettings.EngineStatuses.Running Then

                objFrmProgress.pbrProgress.Value = objFrmProgress.pbrProgress.Maximum

                ' Blocks for 678 ms after the bar is filled, before the form is closed.
                System.Threading.Thread.Sleep(678)

            End If

            ' The progress form is always created, but it is closed only when it was shown.
            If blnShowProgressForm Then

                objFrmProgress.Close()

            End If

        End If

    End Sub

    ''' <summary>
    ''' Fills in the default destination only when the box is empty, so a path the user has typed is
    ''' kept on later visits to the tab.
    ''' </summary>
    Private Sub tabSimpleWhere_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabJobWhereBackup.Enter

        Try

            If txtJobDestination.Text = "" Then
                txtJobDestination.Text = IONBoxPath
            End If

        Catch ex As Exception

            g_objLogger.Log(ex, "")

            DisplayAndHandleException(ex, True)

        End Try

    End Sub

#End Region

#Region "Setting AutoComplete values in source/dest textboxes"

    ''' <summary>
    ''' Forwards to the matching help-link handler, passing the same sender and event args, so both
    ''' links act the same.
    ''' </summary>
    Private Sub lnkCustomerID_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkRegistrationCustomerID.LinkClicked

        Try

            lnkHelpRegistrationCustomerID_LinkClicked(sender, e)

        Catch ex As Exception

            g_objLogger.Log(ex, "")

            DisplayAndHandleException(ex, True)

        End Try

    End Sub

    Private Sub lnkRegistrationStationName_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkRegistrationStationName.LinkClicked

        Try

            lnkHelpRegistrationStationName_LinkClicked(sender, e)

        Catch ex As Exception

            g_objLogger.Log(ex, "")

            DisplayAndHandleException(ex, True)

        End Try

    End Sub

#End Region

#Region "Tabs in a set"

    ''' <summary>
    ''' The backup job type gets one help page; every other job type gets the offsite backup extras
    ''' page.
    ''' </summary>
    Private Sub uscExtraSettings_HelpClicked() Handles uscExtraSettings.HelpClicked

        Try

            If m_enmCurrentSimpleViewJobType = Job.JobTypes.Backup Then

                System.Diagnostics.Process.Start("http://www.backupvendor.example/help25/backupextras.aspx")

            Else

                System.Diagnostics.Process.Start("http://www.backupvendor.example/help25/offsitebackupextras.aspx")

            End If

        Catch ex As Exception

            Cursor = Cursors.Default

            g_objLogger.Log(ex, "")

            If Not ex.Message.ToLower.Contains("the system cannot find the file specified") Then

                DisplayAndHandleException(ex, True)

            End If

        End Try

    End Sub

    Private Sub uscWhatNow_HelpClicked() Handles uscWhatNow.HelpClicked

        Try

            System.Diagnostics.Process.Start("http://www.backupvendor.example/referral.aspx")

        Catch ex As Exception

            Cursor = Cursors.Default

            g_objLogger.Log(ex, "")

            If Not ex.Message.ToLower.Contains("the system cannot find the file specified") Then

                DisplayAndHandleException(ex, True)

            End If

        End Try

    End Sub

#End Region

#Region "Shut Down & Exit"

    ''' <summary>
    ''' A user close is turned into a hide unless a shutdown, update or client-only restart was
    ''' asked for. On a real close the tray icon is removed, the shutdown marker setting is cleared,
    ''' the engine is stopped when required, and all station links are closed.
    ''' </summary>
    Private Sub frmWizardGUI_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing


        Try

            ' Settings are saved first, before any branch can cancel or fail.
            My.Settings.Save()

            ' Example: the user clicks the close box with all three flags False, so the close is
            ' cancelled and the form is minimized below. A close from the task manager or a
            ' Windows shutdown is never cancelled here.
            If Not m_blnShutDownForUpdate And Not m_blnShutDownRequested And Not m_blnClientOnlyRestart Then

                If e.CloseReason = CloseReason.UserClosing Then

                    e.Cancel = True

                End If


            End If

            ' With no tabs left, the close goes ahead whatever was decided above. Setting the flag
            ' also means the engine will be stopped further down.
            If tbcIO.TabCount = 0 Then

                e.Cancel = False

                m_blnShutDownRequested = True

            End If

            ' The close reason is worked out only for a real close. An update always gives Update;
            ' otherwise the Windows close reason is mapped one to one, and anything else gives
            ' Unknown.
            If Not e.Cancel Then

                Dim enmCloseReason As MessageTranslator.IOClosedByReasons

                enmCloseReason = MessageTranslator.IOClosedByReasons.Unknown

                If m_blnShutDownForUpdate Then

                    g_objLogger.Log("ION is shutting down for an update", EventLogEntryType.Information)

                    enmCloseReason = MessageTranslator.IOClosedByReasons.Update

                Else

                    g_objLogger.Log("ION Client is shutting down - Close Reason = " & e.CloseReason.ToString, EventLogEntryType.Warning)

                    Select Case e.CloseReason

                        Case CloseReason.ApplicationExitCall

                            enmCloseReason = MessageTranslator.IOClosedByReasons.ApplicationExitCall

                        Case CloseReason.TaskManagerClosing

                            enmCloseReason = MessageTranslator.IOClosedByReasons.TaskManager

                        Case CloseReason.UserClosing

                            enmCloseReason = MessageTranslator.IOClosedByReasons.User

                        Case CloseReason.WindowsShutDown

                            enmCloseReason = MessageTranslator.IOClosedByReasons.WindowsShutDown

                        Case Else

                            enmCloseReason = MessageTranslator.IOClosedByReasons.Unknown

                    End Select

                End If

                ' DoEvents calls around showing the progress form let it paint before the blocking
                ' shutdown steps run on this thread.
                Application.DoEvents()

                Dim objFrmProgress As New frmProgress("Shutting down ION...")

                objFrmProgress.Show(Me)

                objFrmProgress.pbrProgress.Style = ProgressBarStyle.Marquee

                Application.DoEvents()

                ' The tray icon is removed before the engine is stopped.
                KillTrayIcon()

                objFrmProgress.Close()

                objFrmProgress = Nothing

                ' ShutdownVerify is cleared and saved at once, so the setting is already empty
                ' before the engine stop and the disconnects run.
                My.Settings.ShutdownVerify = ""

                My.Settings.Save()

                utvWhat.Dispose()

                utvWhat.Dispose()

                ' The engine is stopped on a shutdown request and for an update (the updater waits
                ' for it to end, with the reason Update). A client-only restart leaves it running.
                If m_blnShutDownRequested Or m_blnShutDownForUpdate Then

                    StopIONengine(enmCloseReason)

                End If

                ' Station connections are closed and listening stops on every real close, whether
                ' or not the engine was stopped.
                LocalStation.DisconnectFromAllStations()

                LocalStation.StopListening()

            Else

                ' When the close was cancelled, the window is minimized and removed from the
                ' taskbar instead.
                Me.WindowState = FormWindowState.Minimized

                Me.ShowInTaskbar = False

            End If

            ' The update flag is cleared on both paths, so a later close is not taken as an update
            ' unless the flag is set again.
            m_blnShutDownForUpdate = False

        Catch ex As Exception

            g_objLogger.Log(ex, "")

            DisplayAndHandleException(ex, True)

        End Try

    End Sub

    ''' <summary>
    ''' Hides the icon before disposing it, so it is removed from the notification area right away.
    ''' </summary>
    Private Sub KillTrayIcon()

        ntiTrayIcon.Visible = False

        ntiTrayIcon.Dispose()

    End Sub

    ''' <summary>
    ''' Asks the engine to stop by message and then gives it 3000 ms to exit before killing it.
    ''' Nothing is done unless a process named ION_Engine is found.
    ''' </summary>
    Private Sub StopIONengine(ByVal enmCloseReason As MessageTranslator.IOClosedByReasons)

        Dim objProcess() As Diagnostics.Process

        objProcess = ION_Engine.ION_Engine.GetProgramProcesses("ION_Engine")

        Dim intID As Integer

        ' Only try to stop the engine if it is running.

        If objProcess.Length > 0 Then

            Try

                Dim strMessage As String

                Dim objReply As RemoteStation.MessageReply

                ' Only connect to the ION service if we are dealing with a local service.

                If Not IONengine Is Nothing AndAlso IONengine.StationID <> m_objGlobalSettingsThisMachine.StationID Then

                    ' Connects to the service on the loopback address, on the configured service
                    ' port.
                    ConnectToIONService("127.0.0.1", m_objEssentialSettings.ServicePort)

                End If

                If Not IONengine Is Nothing AndAlso IONengine.Connected Then

                    ' A random transmission ID is sent with the request so that
                    ' WaitForReplyFromRemoteStation can match the stop reply to it.
                    intID = GetRandomTransmissionID()

                    strMessage = CreateEngineStopRequest(enmCloseReason)

                    IONengine.SendMessage(strMessage, intID, Date.Now)

                    ' Waits up to CommTimeout for a stop reply. A missing reply is only logged,
                    ' and the exit wait below runs anyway.
                    objReply = WaitForReplyFromRemoteStation(IONengine, EventTypes.xoEngineStopReply, intID, m_objEssentialSettings.CommTimeout)

                    If objReply Is Nothing Then

                        g_objLogger.Log("No reply received from Engine after stop request was sent", EventLogEntryType.Information)

                    Else

                        ' The reply's success flag and message only reach the debug output; the
                        ' exit wait follows in every case.
                        Dim objEngineStopReply As MessageTranslator.EngineStopReply = GetEngineStopReply(objReply.Message)

                        If objEngineStopReply.blnSuccess Then

                            Debug.Print("Engine shut down success")

                        Else

                            Debug.Print("Engine shut down error - " & objEngineStopReply.strMsg)

                        End If

                    End If

                Else

                    g_objLogger.Log("Cannot send ION engine stop request because it is not running or is not connected to client.", EventLogEntryType.Warning)

                End If

                ' The engine gets 3000 ms to exit after the request. After that it is killed. Only
                ' the first process with this name is waited on or killed. HasExited is polled, as
                ' under Mono WaitForExit returns at once for a process this program did not start.
                Dim dteKill As Date = Date.Now.AddMilliseconds(3000)
                Do Until objProcess(0).HasExited OrElse Date.Now > dteKill
                    System.Threading.Thread.Sleep(250)
                Loop
                If Not objProcess(0).HasExited Then

                    g_objLogger.Log("Client must kill engine process because engine has not shut down in alloted time.", EventLogEntryType.Error)

                    objProcess(0).Kill()

                End If

            Catch ex As Exception

                g_objLogger.Log(ex, "")

                ' Any failure while sending or waiting ends with the first engine process being
                ' killed straight away, without the 3000 ms grace period.
                objProcess(0).Kill()

            End Try

        End If

    End Sub

#End Region

#Region "Local Declarations"

#End Region

#End Region

End Class
