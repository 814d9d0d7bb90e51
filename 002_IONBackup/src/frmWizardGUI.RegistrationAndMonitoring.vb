Imports System.IO
Imports System.ServiceProcess

Partial Public Class frmWizardGUI
    Inherits System.Windows.Forms.Form

#Region "Registration Wizard"

    ''' <summary>
    ''' Step 1: the customer ID. A blank ID is refused here; any other is sent, through the engine,
    ''' to the central server, whose refusal is shown as it gave it. A valid ID leads to step 2.
    ''' </summary>
    Private Sub upbRegistrationStep1Next_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbRegistrationStep1Next.Click
        Try
            ' Trimming makes an ID of only spaces count as blank, and the ID sent to the server
            ' carries no outer spaces. Steps 2 and 3 trim the same text box again, so every step
            ' works with the same value.
            Dim strFunID As String = txtRegisterCustomerID.Text.Trim
            If strFunID = "" Then
                MessageBox.Show("Please enter your Customer ID.", "Registration", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtRegisterCustomerID.Focus()
                Exit Sub
            End If

            ' The wait cursor and the disabled button cover the blocking round trip to the engine.
            ' Finally turns the button back on along every path out of the Try, including the
            ' early Exit Sub statements. The cursor has to be reset by hand before each message
            ' box.
            Me.Cursor = Cursors.WaitCursor
            upbRegistrationStep1Next.Enabled = False
            ' The request goes through the engine, which waits for a reply of the
            ' ValidateFunIDReply event type. This code reads an empty string as "no answer" and
            ' keeps it apart from a refusal.
            Dim strReply As String = SendMessageToIONengineAndWaitForReply(MessageTranslator.CreateValidateFunIDRequest(strFunID), _
                                                                           MessageTranslator.EventTypes.ValidateFunIDReply)
            Me.Cursor = Cursors.Default

            If strReply = "" Then
                MessageBox.Show("No reply was received from the server while validating your Customer ID.  Please check your connection and try again.", _
                                "Registration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' The raw reply is parsed into a structure. blnValid alone decides whether the wizard
            ' goes on. The server's strMsg is shown after a blank line, under the ID that was
            ' refused.
            Dim stcReply As MessageTranslator.ValidateFunIDReply = MessageTranslator.GetValidateFunIDReply(strReply)
            If Not stcReply.blnValid Then
                MessageBox.Show("The Customer ID [" & strFunID & "] was not accepted by the server." & vbCrLf & vbCrLf & stcReply.strMsg, _
                                "Registration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtRegisterCustomerID.Focus()
                Exit Sub
            End If

            ' Only an accepted ID reaches step 2. The ID stays in its text box because step 2
            ' reads it to fetch licenses and step 3 reads it to register.
            ShowRegistrationStep(tabRegistrationStep2)
            txtRegisterStationName.Focus()
        Catch ex As Exception
            ' This reset is needed here because the exception may come from the engine call, after
            ' the wait cursor was set and before it was cleared.
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        Finally
            ' Runs on success, on failure and after each early Exit Sub, so the button is never
            ' left disabled.
            upbRegistrationStep1Next.Enabled = True
        End Try
    End Sub

    Private Sub upbRegistrationStep2Back_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbRegistrationStep2Back.Click
        Try
            ' The text boxes keep their contents when the step is hidden, so going back and
            ' forward again keeps what was typed.
            ShowRegistrationStep(tabRegistrationStep1)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Step 2: the station name. The licenses of the customer are fetched for step 3.
    ''' </summary>
    Private Sub upbRegistrationStep2Next_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbRegistrationStep2Next.Click
        Try
            ' The name is checked here but trimmed again and sent only in step 3. An ID that has
            ' been validated and a name that is not blank are the only preconditions step 3 has.
            If txtRegisterStationName.Text.Trim = "" Then
                MessageBox.Show("Please enter a name for this station.", "Registration", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtRegisterStationName.Focus()
                Exit Sub
            End If

            upbRegistrationStep2Next.Enabled = False
            ' Licenses are fetched for the trimmed customer ID, the same value step 1 validated.
            ' If this call throws, step 3 is never shown, because the switch comes after it.
            PopulateLicenseInfoIntoRegistrationListView(txtRegisterCustomerID.Text.Trim)
            ShowRegistrationStep(tabRegistrationStep3)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        Finally
            upbRegistrationStep2Next.Enabled = True
        End Try
    End Sub

    Private Sub upbRegistrationStep3Back_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbRegistrationStep3Back.Click
        Try
            ShowRegistrationStep(tabRegistrationStep2)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Step 3: registers the station under the customer ID and name and applies the chosen
    ''' license (the item's Tag is its ID). The server's answers decide; a refusal is shown and
    ''' the wizard stays where it is. Success checks registration and licensing again and opens
    ''' ION.
    ''' </summary>
    Private Sub upbRegistrationStep3Next_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbRegistrationStep3Next.Click
        Try
            ' An empty list and a list with nothing selected are told apart. An empty list means
            ' there is nothing to apply, so the user is sent to obtain a license instead of being
            ' asked to pick one.
            If lvwLicenses.Items.Count = 0 Then
                MessageBox.Show("No license is available to this station under the Customer ID [" & txtRegisterCustomerID.Text.Trim & "].  " & _
                                "Please contact TalroTix to obtain a license.", "Registration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            If lvwLicenses.SelectedItems.Count = 0 Then
                MessageBox.Show("Please choose the license to apply to this station.", "Registration", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                lvwLicenses.Focus()
                Exit Sub
            End If
            ' The Tag is converted to the license ID. Only the first selected item is used, even
            ' if more than one is selected.
            Dim intLicenseID As Integer = CInt(lvwLicenses.SelectedItems(0).Tag)

            upbRegistrationStep3Next.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' Registration has to come first, because the license request needs the station ID
            ' that arrives in the registration reply.
            Dim stcRegistration As MessageTranslator.RegisterStationReply = _
                AttemptToRegisterStationWithUniversePoint(txtRegisterCustomerID.Text.Trim, txtRegisterStationName.Text.Trim)
            If Not stcRegistration.blnSuccess Then
                Me.Cursor = Cursors.Default
                ' A failed registration with no message is read as "no reply", so the message box
                ' always gives the user a reason.
                If stcRegistration.strMsg = "" Then stcRegistration.strMsg = "No reply was received from the server."
                MessageBox.Show("This station could not be registered." & vbCrLf & vbCrLf & stcRegistration.strMsg, _
                                "Registration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' The settings are refreshed only after registration succeeds. The license request
            ' below takes its station ID from the registration reply, not from these settings.
            m_objGlobalSettings.Refresh()
            Dim strReply As String = SendMessageToIONengineAndWaitForReply(MessageTranslator.CreateApplyLicenseRequest(stcRegistration.intStationID, intLicenseID), _
                                                                           MessageTranslator.EventTypes.ApplyLicenseReply)
            Me.Cursor = Cursors.Default
            ' From here on the station is already registered, so each failure message says so. The
            ' wizard stays on step 3 in every failure case.
            If strReply = "" Then
                MessageBox.Show("The station was registered, but no reply was received while applying the license.", "Registration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            Dim stcApply As MessageTranslator.ApplyLicenseReply = MessageTranslator.GetApplyLicenseReply(strReply)
            If Not stcApply.blnSuccess Then
                MessageBox.Show("The station was registered, but the license could not be applied." & vbCrLf & vbCrLf & stcApply.strMessage, _
                                "Registration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' Both registration and licensing are checked again against the new state before the
            ' rest of the form is loaded with ContinueLoadingWithValidFunIDAndConnected.
            CheckIfStationIsRegisteredAndLicensed(True, True)
            ContinueLoadingWithValidFunIDAndConnected()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        Finally
            ' Finally resets the cursor on every path. The earlier resets exist only so that a
            ' normal cursor shows while a message box is open.
            Me.Cursor = Cursors.Default
            upbRegistrationStep3Next.Enabled = True
        End Try
    End Sub

    Private Sub txtRegisterCustomerID_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRegisterCustomerID.KeyUp
        ' Enter in the ID box acts like Next. The KeyEventArgs is passed where an EventArgs is
        ' expected, which works because it derives from EventArgs, and the click handler never
        ' reads it.
        If e.KeyCode = Keys.Enter Then upbRegistrationStep1Next_Click(sender, e)
    End Sub

    Private Sub txtRegisterStationName_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRegisterStationName.KeyUp
        If e.KeyCode = Keys.Enter Then upbRegistrationStep2Next_Click(sender, e)
    End Sub

    Private Sub lvwLicenses_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvwLicenses.KeyUp
        ' Enter in the license list runs step 3 with whatever item is selected at that moment.
        If e.KeyCode = Keys.Enter Then upbRegistrationStep3Next_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The registration wizard shows one step at a time (InitializeRegistrationInfo leaves only
    ''' step 1): the given step is put in and the others taken out.
    ''' </summary>
    Private Sub ShowRegistrationStep(ByVal tabStep As TabPage)
        ' The page is added before it is selected, because a page can only be selected once it
        ' belongs to the tab control. Adding it before removing the others means the control never
        ' runs out of pages during the switch.
        If Not tbcRegistration.TabPages.Contains(tabStep) Then tbcRegistration.TabPages.Add(tabStep)
        tbcRegistration.SelectedTab = tabStep
        ' The fixed set of three step pages stays in the form's fields after a page is removed, so
        ' any step can be put back later. The Contains check stops Remove from running on a page
        ' that is already out.
        For Each tabOther As TabPage In New TabPage() {tabRegistrationStep1, tabRegistrationStep2, tabRegistrationStep3}
            If tabOther IsNot tabStep AndAlso tbcRegistration.TabPages.Contains(tabOther) Then tbcRegistration.TabPages.Remove(tabOther)
        Next
    End Sub

#End Region

#Region "Monitoring & E-mail Notification"

    Private Sub upbWelcomeMonitoring_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbWelcomeMonitoring.Click
        Try
            ' The button is disabled while the page is built so that a second click cannot start a
            ' second fill. Finally turns it back on.
            upbWelcomeMonitoring.Enabled = False
            ' The stored settings are reloaded before the page is filled, so the page shows the
            ' values as they are now rather than as they were when the form loaded.
            m_objGlobalSettings.Refresh()
            PopulateEmailNotificationTab()
            ShowTab(tabMonitoring, True)
            ' The page always opens on its e-mail sub-page, whichever sub-page was shown last.
            tbcMonitoring.SelectedTab = tabMonitoringEmail
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        Finally
            upbWelcomeMonitoring.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Fills the e-mail page from the global settings: the addresses ("name|email;..."), the
    ''' subject, which jobs are reported, the daily report and its time, the inactivity warning.
    ''' </summary>
    Private Sub PopulateEmailNotificationTab()
        With m_objGlobalSettings
            ' The list is cleared before it is refilled, so opening the page again does not add
            ' the same addresses twice.
            lvwEmailNotificationAddresses.Items.Clear()
            ' The setting holds entries separated by ";". For example "X|Y;Z|W" gives two rows.
            ' Any entry without a "|", such as an empty piece, is skipped.
            For Each strAddress As String In Split(.EmailNotificationAddresses, ";")
                If strAddress.Contains("|") Then
                    Dim astrNameEmail() As String = Split(strAddress, "|")
                    ' The part before the first "|" becomes the row text and the next part becomes
                    ' the sub-item. Any further parts are dropped. The Save handler reads these
                    ' two columns back in the same order.
                    lvwEmailNotificationAddresses.Items.Add(astrNameEmail(0)).SubItems.Add(astrNameEmail(1))
                End If
            Next
            cboEmailNotificationSubject.Text = .EmailNotificationSubject

            ' Each job type and its "only errors" twin select the same option button. The "only
            ' errors" part is carried by the check box below. Off, or any value not listed,
            ' selects None.
            Select Case .EmailJobNotificationType
                Case MessageTranslator.EmailJobNotificationTypes.AnyJob, MessageTranslator.EmailJobNotificationTypes.AnyJobOnlyErrors
                    optEmailAnyJobs.Checked = True
                Case MessageTranslator.EmailJobNotificationTypes.MonitoredJob, MessageTranslator.EmailJobNotificationTypes.MonitoredJobOnlyErrors
                    optEmailAnyMonitoredJob.Checked = True
                Case MessageTranslator.EmailJobNotificationTypes.NonMonitoredJob, MessageTranslator.EmailJobNotificationTypes.NonMonitoredJobOnlyErrors
                    optEmailAnyNonMonitoredJob.Checked = True
                Case Else
                    optEmailNone.Checked = True
            End Select
            ' For example MonitoredJobOnlyErrors selects the monitored-jobs option and ticks "only
            ' if errors". Plain MonitoredJob selects the same option and leaves the box clear.
            chkEmailOnlyIfErrors.Checked = (.EmailJobNotificationType = MessageTranslator.EmailJobNotificationTypes.AnyJobOnlyErrors Or _
                                            .EmailJobNotificationType = MessageTranslator.EmailJobNotificationTypes.MonitoredJobOnlyErrors Or _
                                            .EmailJobNotificationType = MessageTranslator.EmailJobNotificationTypes.NonMonitoredJobOnlyErrors)

            ' The single auto-notification value is split across two check boxes.
            ' DailyAndInactivity ticks both, Daily or Inactivity ticks one, and Disabled ticks
            ' neither.
            chkEmailNotificationDaily.Checked = (.EmailAutoNotificationType = MessageTranslator.AutoNotificationTypes.Daily Or _
                                                 .EmailAutoNotificationType = MessageTranslator.AutoNotificationTypes.DailyAndInactivity)
            chkEmailInactivity.Checked = (.EmailAutoNotificationType = MessageTranslator.AutoNotificationTypes.Inactivity Or _
                                          .EmailAutoNotificationType = MessageTranslator.AutoNotificationTypes.DailyAndInactivity)
            ' A stored time is put into the picker only if its year is after 1900. Otherwise the
            ' picker keeps the value it already shows.
            If .EmailNotificationTime.Year > 1900 Then dtpGSNotificationPreferredTime.Value = .EmailNotificationTime
            SetNumericUpDownValue(nudGSEmailInactivity, .EmailInactivityNotificationValue)

            ' The master switch is on when either part is active. For example job type Off with
            ' auto type Daily still turns it on. It is off only when the job type is Off and the
            ' auto type is Disabled.
            chkEmailNotificationEnable.Checked = (.EmailJobNotificationType <> MessageTranslator.EmailJobNotificationTypes.Off Or _
                                                  .EmailAutoNotificationType <> MessageTranslator.AutoNotificationTypes.Disabled)
            ' The handler is called directly because CheckedChanged fires only when the value
            ' actually changes. This way the dependent controls follow the switch even when it
            ' already had the value it was set to.
            chkGSNotificationEnable_CheckedChanged(chkEmailNotificationEnable, EventArgs.Empty)
        End With
    End Sub

    ''' <summary>
    ''' Saves the e-mail page to the global settings. Their Save tells the engine, and the
    ''' SettingsUpdated event sends the new choices on to the central server.
    ''' </summary>
    Private Sub upbEmailNotificationSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbEmailNotificationSave.Click
        Try
            ' The checks below apply only while notification is enabled. A disabled setup can be
            ' saved with no addresses and no subject.
            Dim blnEnabled As Boolean = chkEmailNotificationEnable.Checked
            If blnEnabled Then
                If lvwEmailNotificationAddresses.Items.Count = 0 Then
                    MessageBox.Show("You must add at least one email address for notifications.", "Save Settings", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                If cboEmailNotificationSubject.Text.Trim = "" Then
                    MessageBox.Show("You must enter a subject for the email notification.", "Save Settings", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    cboEmailNotificationSubject.Focus()
                    Exit Sub
                End If
            End If

            ' The "name|e-mail;..." string is rebuilt from the rows, the reverse of how the page
            ' is filled. For example two rows X/Y and Z/W give "X|Y;Z|W", with no ";" at either
            ' end.
            Dim strAddresses As String = ""
            For Each lviAddress As ListViewItem In lvwEmailNotificationAddresses.Items
                If strAddresses <> "" Then strAddresses &= ";"
                ' SubItems(1) is the e-mail column, which every row added by the fill or by the
                ' user is expected to have.
                strAddresses &= lviAddress.Text & "|" & lviAddress.SubItems(1).Text
            Next

            With m_objGlobalSettings
                .EmailNotificationAddresses = strAddresses
                .EmailNotificationSubject = cboEmailNotificationSubject.Text.Trim
                ' The job type is worked out from the option buttons, the "only if errors" box and
                ' the master switch, so a disabled switch saves Off.
                .EmailJobNotificationType = GetEmailJobNotificationTypeFromControls()
                ' A disabled master switch forces Disabled whatever the two check boxes show.
                ' Otherwise the boxes are folded back into the single value that the fill splits
                ' apart.
                If Not blnEnabled Then
                    .EmailAutoNotificationType = MessageTranslator.AutoNotificationTypes.Disabled
                ElseIf chkEmailNotificationDaily.Checked And chkEmailInactivity.Checked Then
                    .EmailAutoNotificationType = MessageTranslator.AutoNotificationTypes.DailyAndInactivity
                ElseIf chkEmailNotificationDaily.Checked Then
                    .EmailAutoNotificationType = MessageTranslator.AutoNotificationTypes.Daily
                ElseIf chkEmailInactivity.Checked Then
                    .EmailAutoNotificationType = MessageTranslator.AutoNotificationTypes.Inactivity
                Else
                    .EmailAutoNotificationType = MessageTranslator.AutoNotificationTypes.Disabled
                End If
                ' The time and the inactivity value are stored even when notification is disabled,
                ' so they come back if it is turned on again.
                .EmailNotificationTime = dtpGSNotificationPreferredTime.Value
                ' The control's Decimal value is converted with CInt, which rounds it to the
                ' nearest whole number.
                .EmailInactivityNotificationValue = CInt(nudGSEmailInactivity.Value)
                .Save()
            End With

            MessageBox.Show("Your email notification settings have been saved.", "Save Settings", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Which jobs the e-mail reports, as the option buttons and "only if errors" choose it.
    ''' </summary>
    Private Function GetEmailJobNotificationTypeFromControls() As MessageTranslator.EmailJobNotificationTypes
        ' Both a disabled master switch and the None option give Off, so the "only if errors" box
        ' has no effect in those cases.
        If Not chkEmailNotificationEnable.Checked OrElse optEmailNone.Checked Then Return MessageTranslator.EmailJobNotificationTypes.Off

        ' For example the non-monitored option with the box ticked returns
        ' NonMonitoredJobOnlyErrors. The same option with the box clear returns NonMonitoredJob.
        Dim blnOnlyErrors As Boolean = chkEmailOnlyIfErrors.Checked
        If optEmailAnyMonitoredJob.Checked Then
            Return If(blnOnlyErrors, MessageTranslator.EmailJobNotificationTypes.MonitoredJobOnlyErrors, MessageTranslator.EmailJobNotificationTypes.MonitoredJob)
        ElseIf optEmailAnyNonMonitoredJob.Checked Then
            Return If(blnOnlyErrors, MessageTranslator.EmailJobNotificationTypes.NonMonitoredJobOnlyErrors, MessageTranslator.EmailJobNotificationTypes.NonMonitoredJob)
        End If
        ' Reached when the "any jobs" option is chosen, and also when no option button is checked.
        ' This mirrors the fill, which maps both AnyJob values to that option.
        Return If(blnOnlyErrors, MessageTranslator.EmailJobNotificationTypes.AnyJobOnlyErrors, MessageTranslator.EmailJobNotificationTypes.AnyJob)
    End Function

    Private Sub upbMonitoringClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbMonitoringClose.Click
        Try
            ' CloseTab moves the selection off this tab before removing it.
            CloseTab(tabMonitoring)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub upbMonitoringEmail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbMonitoringEmail.Click
        tbcMonitoring.SelectedTab = tabMonitoringEmail
    End Sub

    Private Sub upbMonitoringPhone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbMonitoringPhone.Click
        tbcMonitoring.SelectedTab = tabMonitoringPhone
    End Sub

    Private Sub upbMonitoringWeb_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbMonitoringWeb.Click
        tbcMonitoring.SelectedTab = tabMonitoringWeb
    End Sub

    Private Sub lnkMonitoringWebAllComputersToday_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkMonitoringWebAllComputersToday.LinkClicked
        ' Each link passes a fixed report key. OpenMonitoringWebReport adds the station ID only to
        ' keys that begin with "thiscomputer".
        OpenMonitoringWebReport("allcomputerstoday")
    End Sub

    Private Sub lnkMonitoringWebAllComputersWeek_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkMonitoringWebAllComputersWeek.LinkClicked
        OpenMonitoringWebReport("allcomputersweek")
    End Sub

    Private Sub lnkMonitoringWebDashboard_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkMonitoringWebDashboard.LinkClicked
        OpenMonitoringWebReport("dashboard")
    End Sub

    Private Sub lnkMonitoringWebThisComputerToday_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkMonitoringWebThisComputerToday.LinkClicked
        OpenMonitoringWebReport("thiscomputertoday")
    End Sub

    Private Sub lnkMonitoringWebThisComputerWeek_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkMonitoringWebThisComputerWeek.LinkClicked
        OpenMonitoringWebReport("thiscomputerweek")
    End Sub

    ''' <summary>
    ''' As the phone page's link: monitored stations open the named report of the customer's
    ''' notification pages (this computer's reports name the station); others are told about the
    ''' monitoring service.
    ''' </summary>
    Private Sub OpenMonitoringWebReport(ByVal strReport As String)
        Try
            ' Stations that are not subscribed get the information message, and no browser is
            ' opened.
            If m_objGlobalSettings.Monitored Then
                ' The report is appended with "&", so the result of
                ' CreateQualifiedURLNotificationString has to already contain a query string. For
                ' example the key "thiscomputerweek" with station ID 42 adds
                ' "&report=thiscomputerweek&sid=42".
                Dim strURL As String = CreateQualifiedURLNotificationString(m_objGlobalSettings.FunID) & "&report=" & strReport
                If strReport.StartsWith("thiscomputer") Then strURL &= "&sid=" & m_objGlobalSettings.StationID.ToString
                ' Passing a URL to Process.Start opens it with the system's default handler for
                ' that kind of address.
                Process.Start(strURL)
            Else
                MessageBox.Show("Only stations that are subscribed to the monitoring service have access to web reports.  If you would like more " & _
                                "information on our top-rated monitoring service or would like to evaluate it please send an email to sales@backupvendor.example or contact us " & _
                                "at (555) 010-0100.", "Monitoring", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Turns the new job's monitoring on or off (saved with the job). Only a station subscribed to
    ''' the monitoring service can monitor jobs.
    ''' </summary>
    Private Sub lnkSimpleConfirmChangeMonitoringState_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSimpleConfirmChangeMonitoringState.LinkClicked
        Try
            ' The label is forced to OFF before the message box, so a station that is not
            ' subscribed can never leave a job marked as monitored.
            If Not m_objGlobalSettings.Monitored Then
                lblSimpleConfirmMonitoringState.Text = "OFF"
                MessageBox.Show("Only stations that are subscribed to the monitoring service can have their jobs monitored.  If you would like more " & _
                                "information on our top-rated monitoring service or would like to evaluate it please send an email to sales@backupvendor.example or contact us " & _
                                "at (555) 010-0100.", "Monitoring", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' The comparison ignores case. Any text other than "ON", including an empty label,
            ' switches to ON.
            If lblSimpleConfirmMonitoringState.Text.ToUpper = "ON" Then
                lblSimpleConfirmMonitoringState.Text = "OFF"
            Else
                lblSimpleConfirmMonitoringState.Text = "ON"
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

#End Region

#Region "Settings - Remote Access & Startup"

    ''' <summary>
    ''' Says in words what the prompt does when nobody answers it (the values are saved with the
    ''' other settings).
    ''' </summary>
    Private Sub RemoteAccessPromptTimeout_Changed(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles cboSettingsRemoteAccessAction.SelectedIndexChanged, nudSettingsRemoteAccessPromptSeconds.ValueChanged
        Try
            ' "deny" is the default. Only the exact item text "Allow Access" changes the wording
            ' to "allow".
            Dim strAction As String = "deny"
            If cboSettingsRemoteAccessAction.Text = "Allow Access" Then strAction = "allow"
            ' For example 30 seconds with "Allow Access" gives "...within 30 seconds then ION will
            ' automatically allow access."
            Dim strTip As String = "If a remote access request is not answered within " & nudSettingsRemoteAccessPromptSeconds.Value.ToString & _
                                   " seconds then ION will automatically " & strAction & " access."
            ' Both controls get the same tip, so it shows whichever of the two the pointer rests
            ' on.
            totWizard.SetToolTip(cboSettingsRemoteAccessAction, strTip)
            totWizard.SetToolTip(nudSettingsRemoteAccessPromptSeconds, strTip)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' A Tag of 1 asks to ignore the next change (chkSettingsRemoteAccessPrompt sets it). A
    ''' station's permission is saved with the settings (SaveRemoteAccessListView).
    ''' </summary>
    Private Sub lvwSettingsRemoteAccess_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lvwSettingsRemoteAccess.ItemChecked
        Try
            ' IsNumeric guards the conversion, because the Tag may be Nothing or not a number and
            ' CInt would throw. Setting it back to 0 means only one check event is skipped.
            If IsNumeric(lvwSettingsRemoteAccess.Tag) AndAlso CInt(lvwSettingsRemoteAccess.Tag) = 1 Then
                lvwSettingsRemoteAccess.Tag = 0
                Exit Sub
            End If

            ' The tip describes a permission that takes effect on save. Checking the item does not
            ' change the station's access by itself.
            If e.Item.Checked Then
                totWizard.SetToolTip(lvwSettingsRemoteAccess, e.Item.Text & " may take control of this station once the settings are saved.")
            Else
                totWizard.SetToolTip(lvwSettingsRemoteAccess, e.Item.Text & " may not take control of this station once the settings are saved.")
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Switches the ION Engine service between starting automatically and manually.
    ''' </summary>
    Private Sub lnkSettingsStartupOptionChangeService_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSettingsStartupOptionChangeService.LinkClicked
        Try
            ' A station that is not a service cannot have its startup type changed, so the user is
            ' told why and nothing is done.
            If Not IsIONinstalledAsAService() Then
                MessageBox.Show("ION is not installed as a service on this computer.  Its service cannot be changed.", "At your service", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' Automatic becomes Manual. Any other startup type, Disabled included, becomes
            ' Automatic.
            If GetServiceStartupType() = ServiceStartMode.Automatic Then
                SetServiceStartupType(ServiceStartMode.Manual)
            Else
                SetServiceStartupType(ServiceStartMode.Automatic)
            End If
            ' After the change the startup option controls are redrawn from the service's state.
            AdjustStartupOptionByServiceState()
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

#End Region

#Region "Remote Access - Choose Station"

    ''' <summary>
    ''' The station chooser lists this station and the stored stations (data centers aside), so a
    ''' station can be picked to take control of.
    ''' </summary>
    Private Sub cboWelcomeChooseStation_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboWelcomeChooseStation.DropDown
        Try
            ' A Tag of 1 makes SelectedIndexChanged ignore any change set off while items are
            ' being added. Finally sets it back to 0 even if the loop fails.
            cboWelcomeChooseStation.Tag = 1
            Dim objStations As New StoredStations(m_rmsIONengine)
            ' StoredStations is moved through row by row with CurrentRowPosition. Each property
            ' read after that, such as LicenseType, ID or Name, refers to the current row.
            objStations.SetToAll()
            For intIndex As Integer = 0 To objStations.Count - 1
                objStations.CurrentRowPosition = intIndex
                ' Data-center stations are left out, compared without regard to case. This
                ' machine's own station ID is left out too. The Contains check stops repeated
                ' drop-downs from adding a station twice, and two stations that share a name show
                ' only once.
                If objStations.LicenseType.ToLower <> "data center" AndAlso objStations.ID <> m_objGlobalSettingsThisMachine.StationID _
                   AndAlso Not cboWelcomeChooseStation.Items.Contains(objStations.Name) Then
                    cboWelcomeChooseStation.Items.Add(objStations.Name)
                End If
            Next
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        Finally
            cboWelcomeChooseStation.Tag = 0
        End Try
    End Sub

    ''' <summary>
    ''' "[This Station]" takes control of the local engine back; another station is connected to
    ''' and asked for remote access. Once it grants it, its engine is the one the form works with.
    ''' A refusal is shown and the chooser goes back to the station in use.
    ''' </summary>
    Private Sub cboWelcomeChooseStation_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboWelcomeChooseStation.SelectedIndexChanged
        ' The Tag guard stops re-entry while the list is being filled, or while this handler
        ' itself resets the chooser or rebuilds the form.
        If IsNumeric(cboWelcomeChooseStation.Tag) AndAlso CInt(cboWelcomeChooseStation.Tag) = 1 Then Exit Sub

        ' The chosen text and the engine in use are captured before anything changes. The previous
        ' engine is needed later to disconnect it.
        Dim strChosen As String = cboWelcomeChooseStation.Text
        Dim objPreviousEngine As RemoteStation = IONengine
        Try
            ' The guard is raised for the whole switch. InitializeRemoteAccessCombo and
            ' InitializeForm may change the chooser, and without the guard that change would run
            ' this handler again.
            cboWelcomeChooseStation.Tag = 1
            Me.Cursor = Cursors.WaitCursor

            If strChosen.EndsWith(" - [This Station]") Then
                ' If the local station is already the one in control there is nothing to do. Exit
                ' Try still runs Finally, which clears the guard and the cursor.
                If m_objGlobalSettings.StationID = m_objGlobalSettingsThisMachine.StationID Then Exit Try
                TakeControlOfLocalEngine()
                ' The old engine is disconnected only if it is a different object from the local
                ' engine that is now in use, and only if it is still connected.
                If objPreviousEngine IsNot Nothing AndAlso objPreviousEngine IsNot IONengine AndAlso objPreviousEngine.Connected Then objPreviousEngine.Disconnect()
                Exit Try
            End If

            ' Choosing the remote station that is already in control does nothing.
            If strChosen = m_objGlobalSettings.UserGivenStationName AndAlso m_objGlobalSettings.StationID <> m_objGlobalSettingsThisMachine.StationID Then Exit Try

            Dim objStation As New StoredStations(m_rmsIONengine)
            ' A name that is not found raises an exception. The Catch block below logs it and
            ' shows it to the user.
            If objStation.SetByName(strChosen) <> BaseObj.ReturnValue.Success Then
                Throw New Exception("The station [" & strChosen & "] is not among the stored stations.")
            End If

            ' The station's external IP is tried first. The alternate address is tried only if the
            ' first fails and an alternate is set.
            Dim objRemoteEngine As RemoteStation = ConnectToIONService2(objStation.ExternalIP, objStation.Port)
            If Not objRemoteEngine.Connected AndAlso objStation.AlternateIPAddress.Trim <> "" Then
                objRemoteEngine = ConnectToIONService2(objStation.AlternateIPAddress.Trim, objStation.Port)
            End If
            If Not objRemoteEngine.Connected Then
                Me.Cursor = Cursors.Default
                MessageBox.Show("Could not connect to " & strChosen & ".", "Remote Access", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' The chooser is reset after a failed connection. The form keeps working with the
                ' engine it had before.
                InitializeRemoteAccessCombo()
                Exit Try
            End If

            Dim strReason As String = ""
            ' strReason is filled by the check when access is refused and is shown to the user.
            If Not CheckIfStationIsAuthorizedForRemoteAccess(objRemoteEngine, strReason) Then
                ' The new connection is closed on refusal so that no unused link to the remote
                ' engine is left open.
                objRemoteEngine.Disconnect()
                Me.Cursor = Cursors.Default
                MessageBox.Show("Remote access to " & strChosen & " was refused." & vbCrLf & vbCrLf & strReason, "Remote Access", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                InitializeRemoteAccessCombo()
                Exit Try
            End If

            g_objLogger.Log("Remote access to station " & strChosen & " granted", EventLogEntryType.Information)
            ' The engine and a new GlobalSettings bound to it are set before InitializeForm, so
            ' the form is rebuilt from the remote station. The old engine is disconnected only
            ' after that rebuild.
            IONengine = objRemoteEngine
            m_objGlobalSettings = New GlobalSettings(IONengine)
            InitializeForm()
            If objPreviousEngine IsNot Nothing AndAlso objPreviousEngine.Connected Then objPreviousEngine.Disconnect()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        Finally
            Me.Cursor = Cursors.Default
            ' Finally clears the guard on every path, so the next choice the user makes is handled
            ' normally.
            cboWelcomeChooseStation.Tag = 0
        End Try
    End Sub

#End Region

#Region "Stations"

    Private Sub upbWelcomeStations_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbWelcomeStations.Click
        Try
            ' The button stays disabled and the wait cursor stays up until both lists are filled.
            ' Finally puts both back.
            upbWelcomeStations.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            ' A Tag of 1 lets the connected-stations reply repaint the active list.
            lvwStationsAll.Tag = 1
            ShowTab(tabStations, True)
            ' Stored stations are loaded before the connected ones are asked for. The
            ' connected-stations reply then marks up a list that is already full.
            PopulateStationsListviewsWithStoredStations()
            PopulateMonitorListviewWithConnectedStations(True)
            EnableStationButtons()
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        Finally
            Me.Cursor = Cursors.Default
            upbWelcomeStations.Enabled = True
        End Try
    End Sub

    Private Sub lvwStationsAll_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwStationsAll.SelectedIndexChanged
        Try
            ' A selection in one list clears the other. Clearing the other list fires its own
            ' handler, which finds that list empty and only re-evaluates the buttons, so the two
            ' handlers do not loop.
            If lvwStationsAll.SelectedItems.Count > 0 Then lvwStationsDCs.SelectedItems.Clear()
            EnableStationButtons()
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub lvwStationsDCs_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwStationsDCs.SelectedIndexChanged
        Try
            If lvwStationsDCs.SelectedItems.Count > 0 Then lvwStationsAll.SelectedItems.Clear()
            EnableStationButtons()
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Testing and the alternate IP apply to one chosen station.
    ''' </summary>
    Private Sub EnableStationButtons()
        ' Exactly one selected station turns the buttons and menu items on. No selection, or
        ' several, turns them off.
        Dim blnOneStation As Boolean = (GetSelectedStationItem() IsNot Nothing)
        upbStationsTestConnection.Enabled = blnOneStation
        upbStationsAlternateIPAddress.Enabled = blnOneStation
        tsmiStationsTestConnection.Enabled = blnOneStation
        tsmiStationsAlternateIP.Enabled = blnOneStation
    End Sub

    ''' <summary>
    ''' The station chosen in either list (the item's Name is the station ID), or Nothing.
    ''' </summary>
    Private Function GetSelectedStationItem() As ListViewItem
        ' A list counts only when it has exactly one item selected. Because the lists clear each
        ' other, at most one of them normally holds a selection.
        If lvwStationsAll.SelectedItems.Count = 1 Then Return lvwStationsAll.SelectedItems(0)
        If lvwStationsDCs.SelectedItems.Count = 1 Then Return lvwStationsDCs.SelectedItems(0)
        Return Nothing
    End Function

    ''' <summary>
    ''' Connects to the chosen station at its IP address and, where that fails and it has one, at
    ''' its alternate IP address, and says which worked.
    ''' </summary>
    Private Sub upbStationsTestConnection_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbStationsTestConnection.Click, tsmiStationsTestConnection.Click
        Try
            Dim lviStation As ListViewItem = GetSelectedStationItem()
            If lviStation Is Nothing Then
                MessageBox.Show("Please choose a station to test.", "Test Connection", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            Dim objStation As New StoredStations(m_rmsIONengine)
            ' The item's Name holds the station ID as text. The station is looked up again so that
            ' its current addresses are used even if the list is out of date.
            If objStation.SetByID(CInt(lviStation.Name)) <> BaseObj.ReturnValue.Success Then
                MessageBox.Show("The station could not be found.  Please refresh the list.", "Test Connection", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            upbStationsTestConnection.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Dim strResult As String
            ' The external IP is tested first and the alternate only after it fails. For example a
            ' failed first test with a working alternate gives the "but connected at its alternate
            ' IP address" message.
            If TestConnectionToRemoteStation(objStation.ExternalIP, objStation.Port, objStation.ID) Then
                strResult = "Connected to " & objStation.Name & " at " & objStation.ExternalIP & ":" & objStation.Port.ToString & "."
            ElseIf objStation.AlternateIPAddress.Trim <> "" AndAlso TestConnectionToRemoteStation(objStation.AlternateIPAddress.Trim, objStation.Port, objStation.ID) Then
                strResult = "Could not connect to " & objStation.Name & " at " & objStation.ExternalIP & ":" & objStation.Port.ToString & _
                            ", but connected at its alternate IP address " & objStation.AlternateIPAddress.Trim & ":" & objStation.Port.ToString & "."
            Else
                strResult = "Could not connect to " & objStation.Name & " at " & objStation.ExternalIP & ":" & objStation.Port.ToString
                If objStation.AlternateIPAddress.Trim <> "" Then strResult &= " or at its alternate IP address " & objStation.AlternateIPAddress.Trim
                strResult &= "."
            End If
            Me.Cursor = Cursors.Default
            MessageBox.Show(strResult, "Test Connection", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        Finally
            Me.Cursor = Cursors.Default
            ' Instead of simply enabling the test button that was turned off above, the buttons
            ' are re-evaluated against the current selection.
            EnableStationButtons()
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user give the chosen station an alternate IP address (tried when its own does not
    ''' answer), saves it and shows the list again.
    ''' </summary>
    Private Sub upbStationsAlternateIPAddress_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbStationsAlternateIPAddress.Click, tsmiStationsAlternateIP.Click
        Try
            Dim lviStation As ListViewItem = GetSelectedStationItem()
            If lviStation Is Nothing Then
                MessageBox.Show("Please choose a station.", "Alternate IP Address", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            Dim objStation As New StoredStations(m_rmsIONengine)
            If objStation.SetByID(CInt(lviStation.Name)) <> BaseObj.ReturnValue.Success Then
                MessageBox.Show("The station could not be found.  Please refresh the list.", "Alternate IP Address", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            Dim frmAlternate As New frmAlternateIp
            ' If the dialog ends with OK, its value is trimmed and saved. A blank value clears the
            ' alternate address, and the connection code then skips the alternate.
            If frmAlternate.ShowDialog(Me, objStation.Name, objStation.ExternalIP, objStation.AlternateIPAddress) = Windows.Forms.DialogResult.OK Then
                objStation.AlternateIPAddress = frmAlternate.AlternateIP.Trim
                objStation.Save()
                ' The lists are refilled so they show the new address, and the buttons are
                ' re-evaluated against whatever selection is left after the refill.
                PopulateStationsListviewsWithStoredStations()
                EnableStationButtons()
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' While the Stations tab is open the active connections are asked for every tick (the reply
    ''' repaints the list); old replies nobody waited for are dropped. The timer stops with the tab.
    ''' </summary>
    Private Sub m_tmrStationUpdate_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_tmrStationUpdate.Tick
        Try
            ' The timer stops itself once the Stations tab has been removed, because CloseTab does
            ' not stop it.
            If Not tbcIO.TabPages.Contains(tabStations) Then
                m_tmrStationUpdate.Stop()
                Exit Sub
            End If

            ' Old replies that nobody waited for are purged before each request, so they do not
            ' pile up while the tab stays open.
            PurgeOldMessagesFromCollection()
            ' The request is sent and not waited on; its reply is handled when it arrives. A
            ' failure here is only logged, so a failing tick does not pop up a dialog at every
            ' interval.
            If IONengine IsNot Nothing AndAlso IONengine.Connected Then IONengine.SendMessage(MessageTranslator.CreateConnectedStationsRequest)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try
    End Sub

#End Region

#Region "Incoming Transfers"

    ''' <summary>
    ''' Asks the engine for the incoming transfers every tick; the reply fills the Current Activity
    ''' list and shows the Welcome page's "receiving files" button.
    ''' </summary>
    Private Sub m_tmrIncomingTransfers_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_tmrIncomingTransfers.Tick
        Try
            ' Errors are only logged, for the same reason as the station timer: a dialog on each
            ' tick would repeat without end.
            RequestIncomingTransferStats()
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try
    End Sub

    Private Sub upbIncomingTransfersCurrentRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbIncomingTransfersCurrentRefresh.Click
        Try
            RequestIncomingTransferStats()
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub RequestIncomingTransferStats()
        ' Nothing is sent when the engine is missing or disconnected, and the lists keep their
        ' last contents.
        If IONengine IsNot Nothing AndAlso IONengine.Connected Then IONengine.SendMessage(MessageTranslator.CreateIncomingTransferStatsRequest)
    End Sub

    Private Sub upbIncomingTransferClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbIncomingTransferClose.Click, upbIncomingTransfersCurrentClose.Click
        Try
            ' Both close buttons on the transfers pages end up here.
            CloseTab(tabIncomingTransfers)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Takes a page out of the wizard. The Welcome page is selected first when the page is the one
    ''' shown (as HideAllTabsExceptWelcome does), or no page where Welcome is not there (as
    ''' HideAllTabs does), so the tab control never points past its pages.
    ''' </summary>
    Private Sub CloseTab(ByVal tabPage As TabPage)
        ' The Welcome page is selected before removal when this tab is the one shown. DoEvents
        ' lets that selection change be processed before the page is taken out.
        If tbcIO.SelectedTab Is tabPage AndAlso tbcIO.TabPages.Contains(tabWelcome) Then
            tbcIO.SelectedTab = tabWelcome
            Application.DoEvents()
        ElseIf tbcIO.SelectedTab Is tabPage Then
            ' With no Welcome page to fall back on, the selection is cleared before the page is
            ' removed.
            tbcIO.SelectedIndex = -1
        End If
        ' Remove does nothing if the page is not in the control, so closing a tab that is already
        ' closed is harmless.
        tbcIO.TabPages.Remove(tabPage)
    End Sub

#Region "Tray"

    ''' <summary>
    ''' Closes this window only: the engine goes on running the backups and transfers.
    ''' </summary>
    Private Sub tsmiTrayCloseION_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiTrayCloseION.Click
        Try
            ' Yes is the default button, so pressing Enter confirms the close.
            If MessageBox.Show("This will close the ION window.  The ION engine keeps running your backups and transfers.  Do you wish to continue?", _
                               "Close ION", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                ' The client-only flag lets the close through without stopping the engine.
                m_blnClientOnlyRestart = True
                Me.Close()
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub tsmiTraySettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiTraySettings.Click
        Try
            ' The window is brought back into the taskbar and out of the minimized state before
            ' the settings page opens, so a window that was in the tray becomes visible.
            Me.ShowInTaskbar = True
            Me.WindowState = FormWindowState.Normal
            upbWelcomeSettings_Clicked(sender, e)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

#End Region

End Class
