' Runs a tabbed wizard that turns on, changes or turns off the receiving of incoming transfers.
' The form must be opened through the ShowDialog overload below, because every handler reports
' errors, queries the engine and updates the main server through m_objWizardForm. Only one tab
' page is in the tab control at a time. Each Next or Back handler adds the target page, selects it
' and then removes the current page, walking Start, Firewall, Test, Settings and Done. Values are
' read from a new GlobalSettings when the dialog opens and written through another one on Save or
' Disable, and UpdateMainServer then reports the path and space to the main server.
Option Strict On

Imports System.IO

Public Class frmReceiveSetup

#Region "Member Vars"
    ''' <summary>
    ''' Holds the wizard form passed to ShowDialog. It stays Nothing until that call, so no handler
    ''' can run usefully before ShowDialog has set it.
    ''' </summary>
    Private m_objWizardForm As frmWizardGUI
#End Region

#Region " Init and Setup "
    ''' <summary>
    ''' Opens the wizard on its Start page. It stores the wizard form, fills the date-format list,
    ''' sets the Start buttons from the saved receive state and loads the saved values into every
    ''' page before showing the dialog modally. It returns OK after a save or a disable, and Cancel
    ''' when the user quits.
    ''' </summary>
    Friend Overloads Function ShowDialog(ByVal owner As IWin32Window, ByVal objWizardForm As frmWizardGUI) As DialogResult
        'Set to our main wizard
        m_objWizardForm = objWizardForm

        'Always re-setup our tabs
        Me.tbcSetup.TabPages.Clear()
        ' Clearing first means a form shown a second time starts again on Start, even if it was
        ' last closed on a later page.
        Me.tbcSetup.TabPages.Add(Me.tabStart)

        'Populate any stock data into combo boxes
        PopulateDateFormatCombos()

        'Populate Settings
        Dim objGS As GlobalSettings = New GlobalSettings
        ' When receiving is already active, the Disable button appears and the main button takes
        ' the change images. Otherwise it takes the setup images and Disable is hidden.
        If objGS.ReceiveState = GlobalSettings.ReceiveStates.Active Then
            Me.upbStartDisable.Visible = True
            Me.upbStartEnableOrConfigure.NormalImage = My.Resources.transfer_btn_change
            Me.upbStartEnableOrConfigure.MouseHoverImage = My.Resources.transfer_btn_change_mo
            Me.upbStartEnableOrConfigure.MouseDownImage = My.Resources.transfer_btn_change_md
        Else
            Me.upbStartDisable.Visible = False
            Me.upbStartEnableOrConfigure.NormalImage = My.Resources.transfer_btn_setup
            Me.upbStartEnableOrConfigure.MouseHoverImage = My.Resources.transfer_btn_setup_mo
            Me.upbStartEnableOrConfigure.MouseDownImage = My.Resources.transfer_btn_setup_md
        End If

        'Attempt to determine naming convetions
        PopulateSettings(objGS)

        'Show 
        Return MyBase.ShowDialog(owner)

    End Function
#End Region

#Region " Button Clicks "
    Private Sub upbStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbStartEnableOrConfigure.Click
        ' Moves from Start to Firewall. The new page is added and selected before the old one is
        ' removed, so the tab control is never empty and the selection does not jump to a
        ' neighbouring page. DoEvents lets each change repaint before the next one.
        Try
            'Add second tab and select it
            Me.tbcSetup.TabPages.Add(Me.tabFirewall)
            Me.tbcSetup.SelectedTab = Me.tabFirewall
            Application.DoEvents()
            'Remove first tab
            Me.tbcSetup.TabPages.Remove(Me.tabStart)
            Application.DoEvents()
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizardForm.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Closes with Cancel straight away, with no confirmation, unlike the cancel buttons on the
    ''' later pages.
    ''' </summary>
    Private Sub upbQuit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbStartQuit.Click
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizardForm.DisplayAndHandleException(ex, True)
        End Try
    End Sub

#Region " Firewall "

    ''' <summary>
    ''' Answering Yes shows the firewall help link on the Test page. All three firewall answers then
    ''' move to Test in the same way, and they differ only in whether the link is visible.
    ''' </summary>
    Private Sub upbFirewallYes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbFirewallYes.Click
        Try
            'Show help link
            Me.lnkFireWallHelp.Visible = True

            'Add third tab and select it
            Me.tbcSetup.TabPages.Add(Me.tabTest)
            Me.tbcSetup.SelectedTab = Me.tabTest
            Application.DoEvents()
            'Remove second tab
            Me.tbcSetup.TabPages.Remove(Me.tabFirewall)
            Application.DoEvents()
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizardForm.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Answering No hides the help link. The setting stays in place if the user later comes back to
    ''' Test from another page.
    ''' </summary>
    Private Sub upbFirewallNo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbFirewallNo.Click
        Try
            'Hide help link
            Me.lnkFireWallHelp.Visible = False

            'Add third tab and select it
            Me.tbcSetup.TabPages.Add(Me.tabTest)
            Me.tbcSetup.SelectedTab = Me.tabTest
            Application.DoEvents()
            'Remove second tab
            Me.tbcSetup.TabPages.Remove(Me.tabFirewall)
            Application.DoEvents()
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizardForm.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Treated the same as Yes, so the help link is shown when the user is unsure.
    ''' </summary>
    Private Sub upbFirewallDontKnow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbFirewallDontKnow.Click
        Try
            'Show help link
            Me.lnkFireWallHelp.Visible = True

            'Add third tab and select it
            Me.tbcSetup.TabPages.Add(Me.tabTest)
            Me.tbcSetup.SelectedTab = Me.tabTest
            Application.DoEvents()
            'Remove second tab
            Me.tbcSetup.TabPages.Remove(Me.tabFirewall)
            Application.DoEvents()
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizardForm.DisplayAndHandleException(ex, True)
        End Try
    End Sub

#End Region

#Region " Test "
    ''' <summary>
    ''' Asks the engine whether it can listen on the typed port, and moves to Settings only on
    ''' success. The wait cursor is shown and the button is disabled so the test cannot be started
    ''' twice while the reply is awaited.
    ''' </summary>
    Private Sub upbPortTest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbPortTest.Click
        Try
            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            Me.upbPortTest.Enabled = False

            'Be sure we have a valid port number
            If Not IsNumeric(Me.txtPort.Text) Then
                MessageBox.Show("You must supply a valid port number", "Save Settings", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.txtPort.Focus()
                ' Exiting here still runs the Finally block, so the cursor and the button are
                ' restored.
                Exit Sub
            End If

            ' The typed port goes into the listener test request, and the first argument is passed
            ' as 0.
            Dim strRequest As String = MessageTranslator.CreateListenerTestRequest(0, CType(Me.txtPort.Text, Int32))

            'Contact ION engine and see what it has to say 
            Dim strResponse As String
            Try
                ' The wizard waits for a ListenerTestReply, with 15 as the wait limit. Any
                ' exception, such as no reply, is turned into an empty response, so it produces
                ' the "could not be contacted" message instead of the general error handler.
                strResponse = m_objWizardForm.SendMessageToIONengineAndWaitForReply(strRequest, MessageTranslator.EventTypes.ListenerTestReply, 15)
            Catch ex As Exception
                strResponse = ""
            End Try

            'Setup to move if success
            Dim blnSuccessToMove As Boolean = False
            ' A non-empty reply is parsed. Its success flag picks the message, and on failure its
            ' text is shown between the brackets.
            If strResponse <> "" Then
                'Process
                Dim objReply As MessageTranslator.ListenerTestReply = MessageTranslator.GetListenerTestReply(strResponse)

                'Act accordingly
                If objReply.blnSuccess Then
                    MessageBox.Show("Test successful!", "Are you listening?", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    blnSuccessToMove = True
                Else
                    MessageBox.Show("Test failed! - [" & objReply.strMsg & "]", "You're not listening!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Else
                MessageBox.Show("Test failed! - [Port could not be contacted]", "You're not listening!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            'Reconnect to ION service if the port was changed due to this test
            Dim objGS As GlobalSettings = New GlobalSettings
            ' The saved ServicePort is not changed here, because only SaveSettings writes it. A
            ' typed port that differs from the saved one causes a reconnect using the wizard's
            ' engine address and port, whether the test passed or failed.
            If CInt(Me.txtPort.Text) <> objGS.ServicePort Then
                m_objWizardForm.ConnectToIONService(m_objWizardForm.IONengine.IPAddress, m_objWizardForm.IONengine.Port)
            End If

            ' A failed test leaves the user on Test to try again or go Back. This is the only
            ' place the Settings page is added, so Settings is reached only after a successful
            ' test.
            If blnSuccessToMove Then
                'Next
                Me.tbcSetup.TabPages.Add(Me.tabSettings)
                Me.tbcSetup.SelectedTab = Me.tabSettings
                Application.DoEvents()
                Me.tbcSetup.TabPages.Remove(Me.tabTest)
                Application.DoEvents()
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizardForm.DisplayAndHandleException(ex, True)
        Finally
            ' Runs on every exit path, including the early Exit Sub and exceptions.
            Me.Cursor = Windows.Forms.Cursors.Default
            Me.upbPortTest.Enabled = True
        End Try
    End Sub

#End Region

#Region " Settings "
    ''' <summary>
    ''' Checks the Settings page in order and stops at the first problem, focusing the control at
    ''' fault. It checks that the path exists, that the space is not zero, that the folder and date
    ''' combos are filled, that the fourth folder is filled when it is visible, and warns about a
    ''' date format without a time. It then saves and moves to Done.
    ''' </summary>
    Private Sub upbSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbSave.Click
        Try
            'Be sure we have a valid path
            If Not Directory.Exists(Me.txtSettingsPath.Text) Then
                ' Directory.Exists is false for empty text and for a folder that does not exist
                ' yet. Nothing here creates the folder, so it must already exist.
                MessageBox.Show("You must supply a valid path for received files", "Save Settings", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.txtSettingsPath.Focus()
                Exit Sub
            End If

            'Be sure we allocated some amount
            If Me.nudSettingsAllocatedSpace.Value = 0 Then
                ' Zero is rejected in either unit, MB or GB, because the check reads the control
                ' value directly.
                MessageBox.Show("You must allocate space for the incoming transfers", "Save Settings", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.nudSettingsAllocatedSpace.Focus()
                Exit Sub
            End If

            'Be sure we have folders
            If (Me.cboSettingsFirstFolder.Text = "" Or Me.cboSettingsSecondFolder.Text = "" Or Me.cboSettingsThirdFolder.Text = "") Or _
               Me.cboSettingsDateFormat.Text.Trim = "" Then
                ' Only empty text fails this check, so the "--" entry counts as filled. The date
                ' format is trimmed, so text made only of spaces also fails.
                MessageBox.Show("You must choose choose a naming convention for each folder.", "Save Settings", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.cboSettingsFirstFolder.Focus()
                Exit Sub
            End If

            'We have the fourth folder being visible then have to ensure we have something filled out for that too
            If Me.cboSettingsFourthFolder.Visible Then
                ' The fourth combo is visible only under the DataCenter license, where
                ' PopulateSettings fixes the first folder to Customer ID.
                If (Me.cboSettingsFirstFolder.Text = "" Or Me.cboSettingsSecondFolder.Text = "" Or Me.cboSettingsThirdFolder.Text = "" Or Me.cboSettingsFourthFolder.Text = "") Or _
                   Me.cboSettingsDateFormat.Text.Trim = "" Then
                    MessageBox.Show("You must choose choose a naming convention for each folder.", "Save Settings", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Me.cboSettingsFirstFolder.Focus()
                    Exit Sub
                End If
            End If

            'warn if they do not have hours and minutes in format
            If Not Me.cboSettingsDateFormat.Text.Contains("H") _
                And Not Me.cboSettingsDateFormat.Text.Contains("h") _
                And Not Me.cboSettingsDateFormat.Text.Contains("mm") Then

                ' The warning appears only when the format has none of "H", "h" or "mm". For
                ' example, "MM_dd_yy" has only uppercase MM and is warned about, while
                ' "MMddyy@HHmm" passes. Yes is the default and returns the user to fix the format.
                ' No carries on and saves anyway.
                If MessageBox.Show("It is HIGHLY recommended that your date format contains HOURS and MINUTES or else files may be overwritten when receiving transfers.  Do you wish to correct this now?", "Save Settings", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    Me.cboSettingsFirstFolder.Focus()
                    Exit Sub
                End If
            End If

            'Save 
            SaveSettings()

            'Next
            Me.tbcSetup.TabPages.Add(Me.tabDone)
            ' SaveSettings has already written the settings and notified the server before the
            ' user reaches Done.
            Me.tbcSetup.SelectedTab = Me.tabDone
            Application.DoEvents()
            Me.tbcSetup.TabPages.Remove(Me.tabSettings)
            Application.DoEvents()
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizardForm.DisplayAndHandleException(ex, True)
        Finally
            ' The cursor is reset even though this handler never sets it, which covers a wait
            ' cursor left by another handler.
            Me.Cursor = Windows.Forms.Cursors.Default
        End Try
    End Sub

#End Region

#Region " Done "
    ''' <summary>
    ''' Closing with OK tells the caller that settings were saved, because Done can only be reached
    ''' after SaveSettings has run.
    ''' </summary>
    Private Sub upbDone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbDone.Click
        Try
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizardForm.DisplayAndHandleException(ex, True)
        Finally
            Me.Cursor = Windows.Forms.Cursors.Default
        End Try
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' If the browser is cancelled, the path text stays as it was. Choosing a folder sets the text,
    ''' which raises TextChanged and marks the path as changed, so the disk figures refresh when the
    ''' path box next loses focus.
    ''' </summary>
    Private Sub btnSettingsPathBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSettingsPathBrowse.Click
        Try
            Dim objFD As FolderBrowserDialog = New FolderBrowserDialog
            If objFD.ShowDialog = DialogResult.OK Then
                Me.txtSettingsPath.Text = objFD.SelectedPath
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizardForm.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the space already used in the receive path when the allocated amount changes. It does
    ''' nothing while txtSettingsUseAllocatedSpace.Tag holds a numeric value. Both this handler and
    ''' PopulateSettings store the used byte count in that Tag.
    ''' </summary>
    Private Sub nudSettingsAllocatedSpace_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudSettingsAllocatedSpace.ValueChanged
        Try
            'Don't fire if we are tyring to prevent it from trying to fire when tab is setting up
            If IsNumeric(Me.txtSettingsUseAllocatedSpace.Tag) Then Exit Sub

            'Get current receive path
            If Directory.Exists(Me.txtSettingsPath.Text) Then
                ' The folder size is treated as bytes, as the formatter converts it to megabytes.
                ' For example, an allocation of 500 gives 500 × 1024 × 1024 = 524,288,000 bytes,
                ' and with 100,000,000 bytes used the remainder is 424,288,000.
                Dim lngCurrentReceivePathSpaceUsed As Long = UniverseDatabaseIndexViewer.GetSizeOfFolder(Me.txtSettingsPath.Text, False, Nothing)

                'Calculate new allocated reminaing
                Dim lngNewAllocatedSpace As Long = CType(Me.nudSettingsAllocatedSpace.Value, Long) * 1024 * 1024 - lngCurrentReceivePathSpaceUsed

                'Draw
                Me.txtSettingsUseAllocatedSpace.Tag = lngCurrentReceivePathSpaceUsed
                ' The Tag keeps the raw byte count, and the Text shows it in megabytes.
                Me.txtSettingsUseAllocatedSpace.Text = Formatter.ConvertBytesToMegaBytes(lngCurrentReceivePathSpaceUsed)
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizardForm.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Set by TextChanged and cleared by LostFocus, so the drive query runs only after the path has
    ''' been edited, not on every change of focus. The path set by PopulateSettings also raises the
    ''' flag, so the first time the box loses focus, the free-space box is filled.
    ''' </summary>
    Private m_blnPathChanged As Boolean = False
    Private Sub txtSettingsPath_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSettingsPath.TextChanged
        'just set the flag in lost focus we will handle changed
        m_blnPathChanged = True
    End Sub
    ''' <summary>
    ''' Refreshes free disk space for the drive that holds the typed path, once the user leaves a
    ''' path box that was edited. An existing folder gives its drive's free space. A path that does
    ''' not exist clears both space boxes and puts 0 in the free-space Tag.
    ''' </summary>
    Private Sub txtSettingsPath_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSettingsPath.LostFocus
        Try
            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            Application.DoEvents()

            'Update disk space (but only if changed directories, otherwise don't run through this)
            If m_blnPathChanged Then
                If Directory.Exists(Me.txtSettingsPath.Text) Then
                    Dim dirInfo As DirectoryInfo = New DirectoryInfo(Me.txtSettingsPath.Text)

                    'Check for the most common exceptions- folder not existing, etc
                    Try
                        ' The drive is built from the root of the folder, for example "C:\" for
                        ' "C:\Received\In". The Tag keeps the free space in raw bytes.
                        Dim driveInfo As DriveInfo = New DriveInfo(dirInfo.Root.Name)
                        Me.txtSettingsTotalFreeDiskSpace.Tag = driveInfo.TotalFreeSpace
                        Me.txtSettingsTotalFreeDiskSpace.Text = Formatter.ConvertBytesToMegaBytes(driveInfo.TotalFreeSpace)
                    Catch ex As Exception
                        ' If the drive cannot be read, the Tag becomes 0 and the text becomes
                        ' "Unknown", and the rest of the handler carries on.
                        Me.txtSettingsTotalFreeDiskSpace.Tag = 0
                        Me.txtSettingsTotalFreeDiskSpace.Text = "Unknown"
                    End Try
                    ' Once the folder changes, the used-space figure no longer matches the path,
                    ' so it is blanked.
                    Me.txtSettingsUseAllocatedSpace.Text = ""
                Else
                    Me.txtSettingsTotalFreeDiskSpace.Tag = 0
                    Me.txtSettingsTotalFreeDiskSpace.Clear()
                    Me.txtSettingsUseAllocatedSpace.Clear()
                End If
            End If
        Catch ex As Exception
            Me.Cursor = Windows.Forms.Cursors.Default
            g_objLogger.Log(ex, "")
            m_objWizardForm.DisplayAndHandleException(ex, True)
        Finally
            'Clear Flag
            m_blnPathChanged = False

            ' The flag was cleared just above in the same Finally block, even after an error, so a
            ' path that fails is not queried again until the user edits it.
            Me.Cursor = Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Switches the space figures between megabytes and gigabytes.
    ''' </summary>
    Private Sub lnkSettingsSizeFormat_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSettingsSizeFormat.LinkClicked
        Try
            AdjustSettingsSizeFormat()
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizardForm.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Handles every folder combo and the date-format combo, so the preview is rebuilt on each
    ''' change. Where two folders match, the later one is cleared and the earlier choice is kept:
    ''' fourth is checked against the first three, third against first and second, then second
    ''' against first. For example, picking "Date" for the second folder when the first is "Date"
    ''' clears the second.
    ''' </summary>
    Private Sub cboSettingsTransferFolders_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSettingsFirstFolder.SelectedIndexChanged, cboSettingsSecondFolder.SelectedIndexChanged, cboSettingsThirdFolder.SelectedIndexChanged, cboSettingsFourthFolder.SelectedIndexChanged, cboSettingsDateFormat.TextChanged, cboSettingsDateFormat.SelectedIndexChanged
        Try
            'Kill selection to prevent selecting the same folder twice (I can't believe i have to do this)
            If cboSettingsFourthFolder.Text = cboSettingsSecondFolder.Text _
               Or cboSettingsFourthFolder.Text = cboSettingsFirstFolder.Text _
               Or cboSettingsFourthFolder.Text = cboSettingsThirdFolder.Text Then
                ' Setting SelectedIndex to -1 can raise SelectedIndexChanged again. The handler
                ' then runs once more with fewer matches and rebuilds the preview.
                cboSettingsFourthFolder.SelectedIndex = -1
            End If
            If cboSettingsThirdFolder.Text = cboSettingsSecondFolder.Text _
               Or cboSettingsThirdFolder.Text = cboSettingsFirstFolder.Text Then
                cboSettingsThirdFolder.SelectedIndex = -1
            End If
            ' Checked last, so a clash with the first folder is always settled in favour of the
            ' first.
            If cboSettingsSecondFolder.Text = cboSettingsFirstFolder.Text Then
                cboSettingsSecondFolder.SelectedIndex = -1
            End If

            'Set preview
            PopulateTransferFolderExample()
        Catch ex As Exception
            Me.Cursor = Windows.Forms.Cursors.Default
            g_objLogger.Log(ex, "")
            m_objWizardForm.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the date-format choices. The save check reads H and h as hour markers and mm as
    ''' minutes, and "tt" appears only with the 12-hour "hh" forms. Any other format can still be
    ''' typed into the combo.
    ''' </summary>
    Private Sub PopulateDateFormatCombos()

        With Me.cboSettingsDateFormat.Items
            .Clear()
            .Add("MM_dd_yy@HH_mm")
            .Add("MM_dd_yy@hh_mmtt")
            .Add("MMM_dd_yy@HH_mm")
            .Add("MMM_dd_yy@hh_mmtt")
            .Add("MMddyy@HHmm")
            .Add("MMMddyy@hhmmtt")
        End With

    End Sub

    ''' <summary>
    ''' Gives each of the first three folder combos the same four choices, starting with "--".
    ''' </summary>
    Private Sub PopulateSettingsTransferFolderCombos()
        With Me.cboSettingsFirstFolder.Items
            .Clear()
            .Add("--")
            .Add("Date")
            .Add("Job Name")
            .Add("Station Name")
        End With
        With Me.cboSettingsSecondFolder.Items
            .Clear()
            .Add("--")
            .Add("Date")
            .Add("Job Name")
            .Add("Station Name")
        End With
        With Me.cboSettingsThirdFolder.Items
            .Clear()
            .Add("--")
            .Add("Date")
            .Add("Job Name")
            .Add("Station Name")
        End With
    End Sub

    ''' <summary>
    ''' Loads the saved values into the Settings and Test pages. The naming convention is stored as
    ''' four parts separated by "|", for example "Station Name|Job Name|Date|MM_dd_yy@HH_mm". The
    ''' last part is always the date format. Any other count, including an empty string, which
    ''' splits into one part, falls back to the defaults.
    ''' </summary>
    Private Sub PopulateSettings(ByVal objGS As GlobalSettings)

        'Attempt to determine naming convention
        Dim strNamingConvo() As String = objGS.ReceiveNamingConvention.Split(CType("|", Char))

        'Setup folders
        If objGS.LicenseType = GlobalSettings.LicenseTypes.DataCenter Then

            ' Under DataCenter, the first level is fixed to Customer ID and disabled, and the
            ' stored parts fill folders two to four. SaveSettings writes them back in the same
            ' order.
            Me.lblSettingsFourthFolder.Visible = True
            Me.cboSettingsFourthFolder.Visible = True

            Me.cboSettingsFirstFolder.Enabled = False
            Me.cboSettingsFirstFolder.Items.Clear()
            Me.cboSettingsFirstFolder.Items.Add("Customer ID")
            Me.cboSettingsFirstFolder.Text = "Customer ID"

            ' Defaults: Station Name, then Job Name, then Date, using the first date format in the
            ' list.
            If strNamingConvo.Length = 4 Then
                Me.cboSettingsSecondFolder.Text = strNamingConvo(0)
                Me.cboSettingsThirdFolder.Text = strNamingConvo(1)
                Me.cboSettingsFourthFolder.Text = strNamingConvo(2)
                Me.cboSettingsDateFormat.Text = strNamingConvo(3)
            Else
                Me.cboSettingsSecondFolder.Text = "Station Name"
                Me.cboSettingsThirdFolder.Text = "Job Name"
                Me.cboSettingsFourthFolder.Text = "Date"
                Me.cboSettingsDateFormat.Text = "MM_dd_yy@HH_mm"
            End If

        Else    'S, M, or L or E

            ' All other licenses hide the fourth folder, and the stored parts fill folders one to
            ' three. This matches the non-DataCenter branch of SaveSettings.
            Me.lblSettingsFourthFolder.Visible = False
            Me.cboSettingsFourthFolder.Visible = False
            Me.cboSettingsFirstFolder.Enabled = True

            If strNamingConvo.Length = 4 Then
                Me.cboSettingsFirstFolder.Text = strNamingConvo(0)
                Me.cboSettingsSecondFolder.Text = strNamingConvo(1)
                Me.cboSettingsThirdFolder.Text = strNamingConvo(2)
                Me.cboSettingsDateFormat.Text = strNamingConvo(3)
            Else
                Me.cboSettingsFirstFolder.Text = "Station Name"
                Me.cboSettingsSecondFolder.Text = "Job Name"
                Me.cboSettingsThirdFolder.Text = "Date"
                Me.cboSettingsDateFormat.Text = "MM_dd_yy@HH_mm"
            End If

        End If

        'Default in path and size
        Me.txtSettingsPath.Text = objGS.ReceivePath

        'Port
        Me.txtPort.Text = objGS.ServicePort.ToString

        ' AllocatedSpace is stored in megabytes, so the control starts in MB. The value must lie
        ' within the control's Minimum and Maximum, or the assignment throws.
        Me.nudSettingsAllocatedSpace.Value = CType(objGS.AllocatedSpace, Decimal)
        ' The same used-space display as the ValueChanged handler, computed here from the saved
        ' allocation.
        If Directory.Exists(Me.txtSettingsPath.Text) Then

            'Get current receive path
            Dim lngCurrentReceivePathSpaceUsed As Long = UniverseDatabaseIndexViewer.GetSizeOfFolder(Me.txtSettingsPath.Text, False, Nothing)

            'Calculate new allocated reminaing
            Dim lngNewAllocatedSpace As Long = objGS.AllocatedSpace * 1024L * 1024L - lngCurrentReceivePathSpaceUsed

            'Draw
            Me.txtSettingsUseAllocatedSpace.Tag = lngCurrentReceivePathSpaceUsed
            Me.txtSettingsUseAllocatedSpace.Text = Formatter.ConvertBytesToMegaBytes(lngCurrentReceivePathSpaceUsed)
        Else
            ' With no existing folder, the space boxes are left empty until a valid path is
            ' entered and the box loses focus.
            Me.txtSettingsUseAllocatedSpace.Clear()
            Me.txtSettingsTotalFreeDiskSpace.Clear()
            Me.txtSettingsTotalFreeDiskSpace.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Builds a sample folder tree in which each chosen level is a child of the one before. Each
    ''' node is labelled with the choice's name, a date sample from
    ''' frmWizardGUI.GetValueForDateFormat, or "Pick Date Format!" when Date has no format. strName
    ''' is not reset between levels, so a choice that matches no name, such as "--", repeats the
    ''' label of the level above. At the first level that label is empty.
    ''' </summary>
    Private Sub PopulateTransferFolderExample()
        Me.tvwSettingsExample.Nodes.Clear()

        Dim trnParentNode As TreeNode
        Dim strName As String = ""

        'Setup default based on selections
        Dim strFolderFormat As String = Me.cboSettingsFirstFolder.Text
        ' Customer ID is recognised only at this first level, because only the DataCenter first
        ' folder uses it.
        If strFolderFormat = "Date" Then
            If Me.cboSettingsDateFormat.Text = "" Then
                strName = "Pick Date Format!"
            Else
                strName = frmWizardGUI.GetValueForDateFormat(Me.cboSettingsDateFormat.Text)
            End If
        Else
            If strFolderFormat = "Job Name" Then
                strName = "Job Name"
            ElseIf strFolderFormat = "Station Name" Then
                strName = "Station Name"
            ElseIf strFolderFormat = "Customer ID" Then
                strName = "Customer ID"
            End If
        End If
        ' Each node uses its label as the key and "folder" as both image keys.
        trnParentNode = Me.tvwSettingsExample.Nodes.Add(strName, strName, "folder", "folder")

        'Repeat now for second node
        Dim strSecondFolder As String = Me.cboSettingsSecondFolder.Text
        If strSecondFolder = "Date" Then
            If Me.cboSettingsDateFormat.Text = "" Then
                strName = "Pick Date Format!"
            Else
                strName = frmWizardGUI.GetValueForDateFormat(Me.cboSettingsDateFormat.Text)
            End If
        Else
            If strSecondFolder = "Job Name" Then
                strName = "Job Name"
            ElseIf strSecondFolder = "Station Name" Then
                strName = "Station Name"
            End If
        End If
        ' trnParentNode moves down one level each time, so the next folder nests under this one.
        trnParentNode = trnParentNode.Nodes.Add(strName, strName, "folder", "folder")

        'Repeat now for third node
        Dim strThirdFolder As String = Me.cboSettingsThirdFolder.Text
        If strThirdFolder = "Date" Then
            If Me.cboSettingsDateFormat.Text = "" Then
                strName = "Pick Date Format!"
            Else
                strName = frmWizardGUI.GetValueForDateFormat(Me.cboSettingsDateFormat.Text)
            End If
        Else
            If strThirdFolder = "Job Name" Then
                strName = "Job Name"
            ElseIf strThirdFolder = "Station Name" Then
                strName = "Station Name"
            End If
        End If
        trnParentNode = trnParentNode.Nodes.Add(strName, strName, "folder", "folder")

        'If we have a fourth tier then repaet now
        If Me.cboSettingsFourthFolder.Text <> "" Then
            ' Reached only when the fourth combo has text. That combo is visible only under
            ' DataCenter, so other licenses normally build a three-level tree.
            Dim strFourthFolder As String = Me.cboSettingsFourthFolder.Text
            If strFourthFolder = "Date" Then
                If Me.cboSettingsDateFormat.Text = "" Then
                    strName = "Pick Date Format!"
                Else
                    strName = frmWizardGUI.GetValueForDateFormat(Me.cboSettingsDateFormat.Text)
                End If
            Else
                If strFourthFolder = "Job Name" Then
                    strName = "Job Name"
                ElseIf strFourthFolder = "Station Name" Then
                    strName = "Station Name"
                End If
            End If
            trnParentNode.Nodes.Add(strName, strName, "folder", "folder")
        End If

        'Expand
        Me.tvwSettingsExample.ExpandAll()
    End Sub

    ''' <summary>
    ''' Toggles between MB and GB. The link text names the unit to switch to, so "MB" in it means
    ''' the display is now GB. Going to MB multiplies the allocation by 1024 and steps by 100. Going
    ''' to GB divides by 1024 and steps by 5. For example, 2 GB becomes 2048 MB, and 3000 MB becomes
    ''' 2.9296875 GB. The label set here tells SaveSettings which unit to convert from.
    ''' </summary>
    Private Sub AdjustSettingsSizeFormat()
        If Me.lnkSettingsSizeFormat.Text.ToUpper.Contains("MB") Then
            Me.lnkSettingsSizeFormat.Text = "Switch to GB"
            Me.lblIncomingTransfersSizeFormat.Text = "MB"

            'Convert 
            frmWizardGUI.ConvertTextBoxToMegaBytes(Me.txtSettingsTotalFreeDiskSpace)
            frmWizardGUI.ConvertTextBoxToMegaBytes(Me.txtSettingsUseAllocatedSpace)
            ' Zero is skipped when multiplying. The division in the GB branch has no such guard,
            ' since zero divided by 1024 stays zero.
            If Me.nudSettingsAllocatedSpace.Value <> 0 Then Me.nudSettingsAllocatedSpace.Value = Me.nudSettingsAllocatedSpace.Value * 1024
            Me.nudSettingsAllocatedSpace.Increment = New Decimal(CType(100, Int64))
        Else
            Me.lnkSettingsSizeFormat.Text = "Switch to MB"
            Me.lblIncomingTransfersSizeFormat.Text = "GB"

            'Convert 
            frmWizardGUI.ConvertTextBoxToGigaBytes(Me.txtSettingsTotalFreeDiskSpace)
            frmWizardGUI.ConvertTextBoxToGigaBytes(Me.txtSettingsUseAllocatedSpace)
            Me.nudSettingsAllocatedSpace.Value = Me.nudSettingsAllocatedSpace.Value / 1024
            Me.nudSettingsAllocatedSpace.Increment = New Decimal(CType(5, Int64))
        End If
    End Sub

    ''' <summary>
    ''' Reports the receive settings to the main server. Used bytes are subtracted from the
    ''' allocation in bytes, and the remainder is turned back into whole megabytes by integer
    ''' division, which truncates. For example, 500 MB allocated with 100,000,000 bytes used gives
    ''' 524,288,000 − 100,000,000 = 424,288,000 bytes, which is 404 MB. When used space exceeds the
    ''' allocation, the remainder is negative. The active flag comes from the object's ReceiveState,
    ''' so it is false after Disable and true after SaveSettings.
    ''' </summary>
    Private Sub UpdateMainServer(ByVal objGS As GlobalSettings)
        'We have turned off receives so need to update the settings on the server.

        'Set up for space used
        Dim lngCurrentReceivePathSpaceUsed As Long = UniverseDatabaseIndexViewer.GetSizeOfFolder(objGS.ReceivePath, False, Nothing)

        'Calculate new allocated reminaing
        Dim lngNewAllocatedSpace As Long = objGS.AllocatedSpace * 1024L * 1024L - lngCurrentReceivePathSpaceUsed

        'Use this space to avoid overflow if more than 2000 meg
        If lngNewAllocatedSpace <> 0 Then lngNewAllocatedSpace = lngNewAllocatedSpace \ 1024 \ 1024

        'Update main server with new path with receive state as active
        m_objWizardForm.SendSettingsUpdatedToUniversePoint(objGS.ReceiveState = GlobalSettings.ReceiveStates.Active, _
                                                            objGS.ReceivePath, _
                                                            "", 0, 0, _
                                                            objGS.AllocatedSpace, _
                                                            CType(lngNewAllocatedSpace, Integer))
    End Sub

    ''' <summary>
    ''' Turns receiving off after the user confirms. It saves the Inactive state, reports it to the
    ''' main server and closes with OK. No is a no-op that leaves the form open on Start.
    ''' </summary>
    Private Sub upbStartDisable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbStartDisable.Click
        Try
            'Verify
            If MessageBox.Show("This will disable incoming transfers and will deny all requests to this station.  Do you wish to continue?", "No More", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Dim objGS As GlobalSettings = New GlobalSettings
                ' Only ReceiveState is set here. The path and allocation sent to the server are
                ' whatever this new GlobalSettings already holds.
                objGS.ReceiveState = GlobalSettings.ReceiveStates.Inactive
                objGS.Save()

                'Update main server
                UpdateMainServer(objGS)

                MessageBox.Show("Status Updated", ":-)", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            Me.Cursor = Windows.Forms.Cursors.Default
            g_objLogger.Log(ex, "")
            m_objWizardForm.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Back from Firewall to Start. It uses the same add, select, then remove order as the forward
    ''' moves.
    ''' </summary>
    Private Sub upbFirewallBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbFirewallBack.Click
        Try
            'Add second tab and select it
            Me.tbcSetup.TabPages.Add(Me.tabStart)
            Me.tbcSetup.SelectedTab = Me.tabStart
            Application.DoEvents()
            'Remove first tab
            Me.tbcSetup.TabPages.Remove(Me.tabFirewall)
            Application.DoEvents()
        Catch ex As Exception
            Me.Cursor = Windows.Forms.Cursors.Default
            g_objLogger.Log(ex, "")
            m_objWizardForm.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Back from Test to Firewall. The firewall help link keeps its current visibility.
    ''' </summary>
    Private Sub upbTestBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbTestBack.Click
        Try
            'Add second tab and select it
            Me.tbcSetup.TabPages.Add(Me.tabFirewall)
            Me.tbcSetup.SelectedTab = Me.tabFirewall
            Application.DoEvents()
            'Remove first tab
            Me.tbcSetup.TabPages.Remove(Me.tabTest)
            Application.DoEvents()
        Catch ex As Exception
            Me.Cursor = Windows.Forms.Cursors.Default
            g_objLogger.Log(ex, "")
            m_objWizardForm.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Back from Settings to Test. Returning to Settings needs a new successful port test.
    ''' </summary>
    Private Sub upbSettingsBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbSettingsBack.Click
        Try
            'Add second tab and select it
            Me.tbcSetup.TabPages.Add(Me.tabTest)
            Me.tbcSetup.SelectedTab = Me.tabTest
            Application.DoEvents()
            'Remove first tab
            Me.tbcSetup.TabPages.Remove(Me.tabSettings)
            Application.DoEvents()
        Catch ex As Exception
            Me.Cursor = Windows.Forms.Cursors.Default
            g_objLogger.Log(ex, "")
            m_objWizardForm.DisplayAndHandleException(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the page cancel buttons to the same confirmation used by the user controls'
    ''' CancelClicked events.
    ''' </summary>
    Private Sub CancelButtons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbTestCancel.Click, upbFirewallCancel.Click, upbSettingsCancel.Click
        Try
            uscIes_CancelClicked()
        Catch ex As Exception
            Me.Cursor = Windows.Forms.Cursors.Default
            g_objLogger.Log(ex, "")
            m_objWizardForm.DisplayAndHandleException(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Asks for confirmation, then closes with Cancel. If it is reached from Done, the settings
    ''' saved earlier stay saved, because nothing here undoes SaveSettings.
    ''' </summary>
    Private Sub uscIes_CancelClicked() Handles uscIncomingTransferStart.CancelClicked, uscFirewall.CancelClicked, uscTest.CancelClicked, uscSettings.CancelClicked, uscDone.CancelClicked
        Try
            'Quit
            If MessageBox.Show("Are you sure you wish to quit this setup?", "So soon?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
            End If
        Catch ex As Exception
            Me.Cursor = Windows.Forms.Cursors.Default
            g_objLogger.Log(ex, "")
            m_objWizardForm.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the Settings and Test values to a new GlobalSettings, marks receiving Active, saves
    ''' it and reports to the main server using the same object.
    ''' </summary>
    Private Sub SaveSettings()
        'Save settings
        Dim objGS As GlobalSettings = New GlobalSettings
        With objGS
            'Setup
            .ReceiveState = GlobalSettings.ReceiveStates.Active
            .ReceivePath = Me.txtSettingsPath.Text
            .ServicePort = CInt(Me.txtPort.Text)

            'Alloc in previous form
            If Me.lblIncomingTransfersSizeFormat.Text = "GB" Then
                ' The allocation is always stored in megabytes. A GB value is multiplied back by
                ' 1024, for example 2.5 GB becomes 2560. CType rounds the decimal result to the
                ' nearest whole number.
                .AllocatedSpace = CType(Me.nudSettingsAllocatedSpace.Value * 1024, Int32)
            Else
                .AllocatedSpace = CInt(Me.nudSettingsAllocatedSpace.Value)
            End If

            'Depeding on license type, account for differences
            If objGS.LicenseType = GlobalSettings.LicenseTypes.DataCenter Then
                ' Four parts in the order PopulateSettings reads them. DataCenter skips the fixed
                ' Customer ID first level.
                .ReceiveNamingConvention = Me.cboSettingsSecondFolder.Text & "|" & _
                                           Me.cboSettingsThirdFolder.Text & "|" & _
                                           Me.cboSettingsFourthFolder.Text & "|" & _
                                           Me.cboSettingsDateFormat.Text
            Else    'S, M, or L
                .ReceiveNamingConvention = Me.cboSettingsFirstFolder.Text & "|" & _
                                           Me.cboSettingsSecondFolder.Text & "|" & _
                                           Me.cboSettingsThirdFolder.Text & "|" & _
                                           Me.cboSettingsDateFormat.Text
            End If

            ' Saved before the server update, so the local settings are written even if reporting
            ' to the server throws.
            .Save()
        End With

        'Update Main server (put this below with else statement if only calling if turning off)
        UpdateMainServer(objGS)

        'Release
        objGS = Nothing
    End Sub

    ''' <summary>
    ''' Runs inside MyBase.ShowDialog, after m_objWizardForm has been set, so the error handler here
    ''' can use it.
    ''' </summary>
    Private Sub frmReceiveSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Setup firewall text
            rtbFirewall.Text = "Many computers now are behind a firewall or router of some sort.  "
            rtbFirewall.Text &= "If this is the case then you will have to open a port to allow incoming transfers."
            rtbFirewall.Text &= " (If you didn't have to what good would a firewall be?)"
        Catch ex As Exception
            Me.Cursor = Windows.Forms.Cursors.Default
            g_objLogger.Log(ex, "")
            m_objWizardForm.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the folder-naming help text from the project resources through the wizard form.
    ''' </summary>
    Private Sub lnkWhereHelpWithNamingConventions_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkWhereHelpWithNamingConventions.LinkClicked
        Try
            m_objWizardForm.ShowHelpMessage("Folder Naming", My.Resources.HelpDateFormat)
        Catch ex As Exception
            Me.Cursor = Windows.Forms.Cursors.Default
            g_objLogger.Log(ex, "")
            m_objWizardForm.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub lnkFireWallHelp_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkFireWallHelp.LinkClicked
        Try
            ' Process.Start with a web address hands it to the system's default handler, normally
            ' the browser. A failure goes to the usual error handler.
            Process.Start("http://www.backupvendor.example/Router-Setup-for-Netgear.aspx")
        Catch ex As Exception
            Me.Cursor = Windows.Forms.Cursors.Default
            g_objLogger.Log(ex, "")
            m_objWizardForm.DisplayAndHandleException(ex, True)
        End Try
    End Sub
End Class
