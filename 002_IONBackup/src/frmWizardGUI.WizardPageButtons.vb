' Event handlers for the wizard form's pages, tray icon and menus, all sharing the form's
' controls, the tab control tbcIO, m_enmCurrentSimpleViewJobType and the global g_objLogger. Each
' Back handler shows an earlier tab and then removes the current one from tbcIO. Each Next handler
' first runs a page-validation method and only then shows the following tab, so a wizard page
' stays in tbcIO only while the user has moved forward past it. The job type decides which
' destination tab, help page and previous tab are used. Most handlers catch their own exceptions,
' log them and pass them to DisplayAndHandleException, so an error stays inside the event that
' raised it.
#Region "Imports"

Imports System.ServiceProcess
Imports System.Data.SqlClient
Imports System.Xml
Imports System.IO
Imports System.Management

#End Region

Partial Public Class frmWizardGUI
    Inherits System.Windows.Forms.Form

#Region "Restore"

    ''' <summary>
    ''' Lets the user pick the alternate restore folder. The text box changes only when the dialog
    ''' returns OK, so cancelling keeps any path already typed.
    ''' </summary>
    Private Sub upbRestoreWhereBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbRestoreWhereBrowse.Click

        Try

            Dim dlg As New FolderBrowserDialog()

            ' Rooting the dialog at the Desktop makes the whole folder tree browsable.
            dlg.RootFolder = Environment.SpecialFolder.Desktop

            If dlg.ShowDialog(Me.Owner) = Windows.Forms.DialogResult.OK Then
                txtRestoreAlternateLocation.Text = dlg.SelectedPath

            End If


        Catch exc As Exception
            ' The exception message becomes the text and the failing method becomes the caption.
            ' Nothing is logged in this handler.
            MessageBox.Show(exc.Message, exc.TargetSite.ToString, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    ''' <summary>
    ''' Despite its name, this handles upbJobHistBrowseTo.Click. It keeps asking for a folder until
    ''' the user cancels or picks one holding a file whose name ends in "backuprecord.xml", then
    ''' shows that record in a job viewer.
    ''' </summary>
    Private Sub btnRestoreWhatBrowseFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbJobHistBrowseTo.Click

        Try

            Dim dlg As New FolderBrowserDialog()
            ' blnISSQLJob marks that a record file was found, and bln7Z is set only when the
            ' dialog is cancelled. blnLookAgain keeps the loop running while neither is set.
            Dim blnISSQLJob, bln7Z, blnLookAgain As Boolean
            Dim strJobRecord As String = ""

            blnISSQLJob = False
            bln7Z = False

            Do

                ' These are set on every pass because the same dialog object is shown again after
                ' a folder is rejected.
                dlg.ShowNewFolderButton = False
                dlg.RootFolder = Environment.SpecialFolder.Desktop

                If dlg.ShowDialog(Me.Owner) = Windows.Forms.DialogResult.OK Then

                    Dim strFolderToCheck As String = dlg.SelectedPath
                    ' Only the top level of the chosen folder is listed, and the match ignores
                    ' case because each name is lower-cased first. For example,
                    ' "D:\Jobs\Nightly_BackupRecord.XML" matches, but the same file inside a
                    ' subfolder is not found.
                    Dim strFilesInFolder() As String = System.IO.Directory.GetFiles(strFolderToCheck)

                    For i As Integer = 0 To strFilesInFolder.Length - 1
                        If strFilesInFolder(i).ToLower.EndsWith("backuprecord.xml") Then
                            blnISSQLJob = True
                            strJobRecord = strFilesInFolder(i)
                            ' The first matching file in the listing wins, and any later matches
                            ' are ignored.
                            Exit For
                        End If

                    Next

                Else
                    ' Cancelling sets this flag, which ends the loop without a warning and without
                    ' opening the viewer.
                    bln7Z = True

                End If

                If Not bln7Z And Not blnISSQLJob Then
                    MessageBox.Show("The path chosen is not a valid ION folder.  Please choose again", "View Job", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If

                ' The loop repeats only when a folder was accepted but held no record file, after
                ' the warning above.
                blnLookAgain = Not (bln7Z Or blnISSQLJob)

            Loop While blnLookAgain

            If blnISSQLJob Then
                ' The record file is loaded into a BackupRecords bound to m_rmsIONengine and shown
                ' modally, with this form as owner.
                Dim objRecord As New BackupRecords(m_rmsIONengine)
                objRecord.SetFromFile(strJobRecord)
                Dim objViewer As New frmJobViewer(m_rmsIONengine)
                objViewer.ShowDialog(Me, objRecord)
            End If

        Catch exc As Exception

            Me.Cursor = Cursors.Default

            MessageBox.Show(exc.Message, exc.TargetSite.ToString, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    ''' <summary>
    ''' Raised by ufiRestoreFiles when the checked set changes. Both text boxes are written through
    ''' Invoke, which runs each delegate synchronously on the form's thread, so the update works
    ''' even if the event arrives from another thread.
    ''' </summary>
    Private Sub ufiRestore_CheckedNodesSizeUpdated(ByRef lngSize As System.Int64, ByVal intFileCount As Integer) Handles ufiRestoreFiles.CheckedNodesSizeUpdated
        Dim d As New PopulateTextBoxWithMegaBytes_Delegate(AddressOf PopulateTextBoxWithMegaBytes)
        Dim e As New UpdateTextBoxTextWithFormattedNumber_Delegate(AddressOf UpdateTextBoxWithFormattedNumber)

        Try
            ' The size is written first and the count second. The raw size goes to
            ' PopulateTextBoxWithMegaBytes, which does its own formatting.
            Invoke(d, New Object() {txtRestoreWhatFileSize, lngSize})
            Invoke(e, New Object() {txtRestoreWhatFileCount, intFileCount})

        Catch ex As Exception
            ' A failure in either update is logged and reported. If the size update fails, the
            ' count box is not updated.
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)

        End Try

    End Sub

    ''' <summary>
    ''' The alternate-location box and its Browse button are enabled only while this option is
    ''' selected. CheckedChanged fires on unchecking too, so choosing another option disables them
    ''' again.
    ''' </summary>
    Private Sub optRestoreToAlternateLocation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optRestoreToAlternateLocation.CheckedChanged

        txtRestoreAlternateLocation.Enabled = optRestoreToAlternateLocation.Checked
        upbRestoreWhereBrowse.Enabled = optRestoreToAlternateLocation.Checked

    End Sub

#End Region


#Region "Tray Icon Menu"

    ''' <summary>
    ''' The suggestion is sent only when IONengine reports a connection. Otherwise the user is
    ''' warned and the handler returns before the form opens.
    ''' </summary>
    Private Sub tsmiSendSuggestionOrComment_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiSendSuggestionOrComment.Click
        Dim frmSugg As frmSuggestion
        Dim notification As String

        Try
            If Not IONengine.Connected Then
                MessageBox.Show("Cannot send suggestion to Harbor Software because ION Engine is not running!", "No Connecto", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If

            frmSugg = New frmSuggestion
            If frmSugg.ShowDialog(Me) = DialogResult.OK Then
                ' After the dialog closes with OK, its text is turned into a notification string
                ' by MessageTranslator and sent. Cancel sends nothing.
                notification = MessageTranslator.CreateSuggestionNotification(frmSugg.txtSuggestion.Text)
                IONengine.SendMessage(notification)
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Checks every item in the remote-access list. Each change raises that ListView's ItemChecked
    ''' event.
    ''' </summary>
    Private Sub tsmiRemoteAccessSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiRemoteAccessSelectAll.Click
        Try
            For Each vListviewItem As Windows.Forms.ListViewItem In lvwSettingsRemoteAccess.Items
                vListviewItem.Checked = True
            Next

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Does the reverse of select-all, clearing every check mark in the same list.
    ''' </summary>
    Private Sub tsmiRemoteAccessDeselectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiRemoteAccessDeselectAll.Click
        Try
            For Each vListviewItem As Windows.Forms.ListViewItem In lvwSettingsRemoteAccess.Items
                vListviewItem.Checked = False
            Next

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

#End Region

#Region "Tray Icon"

    ''' <summary>
    ''' On minimize, the registry setting decides whether the form leaves the taskbar (ToSystemTray)
    ''' or stays in it (Normal). Any other value leaves ShowInTaskbar unchanged. Every state other
    ''' than minimized puts the form back in the taskbar.
    ''' </summary>
    Private Sub frmWizardGUI_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        Try
            If Me.WindowState = FormWindowState.Minimized Then
                If GetMinimizeButtonActionFromRegistry() = MinimizeButtonActions.ToSystemTray Then
                    Me.ShowInTaskbar = False
                ElseIf GetMinimizeButtonActionFromRegistry() = MinimizeButtonActions.Normal Then
                    Me.ShowInTaskbar = True
                End If

                ' The balloon tip appears on every minimize while its registry flag is on,
                ' whichever taskbar choice applied.
                If GetShowMinimizeMessageValueFromRegistry() Then
                    ShowBalloonTip(1500, "ION", "ION is still running.  Double-click the ION guy to re-open ION", ToolTipIcon.Info)
                End If
            Else
                Me.ShowInTaskbar = True

            End If

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)

        End Try

    End Sub

    ''' <summary>
    ''' Setting WindowState raises Resize, and that handler's non-minimized branch returns the form
    ''' to the taskbar.
    ''' </summary>
    Private Sub ntiTrayIcon_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ntiTrayIcon.MouseDoubleClick

        Try
            Me.WindowState = FormWindowState.Normal

        Catch exc As Exception
            g_objLogger.Log(exc, "")
            ' Unlike most handlers here, this one logs and then shows a plain message box instead
            ' of calling DisplayAndHandleException.
            MessageBox.Show(exc.Message, exc.TargetSite.ToString, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

#End Region

#Region "Online Help"

    ''' <summary>
    ''' Opens the FAQ page by handing the address to the shell.
    ''' </summary>
    Private Sub FAQsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FAQsToolStripMenuItem.Click

        Try
            System.Diagnostics.Process.Start("http://www.harborsoftware.example/faq.aspx")

        Catch exc As Exception
            g_objLogger.Log(exc, "")

            ' An error whose message contains "the system cannot find the file specified" is only
            ' logged. Every other error is also shown.
            If Not exc.Message.ToLower.Contains("the system cannot find the file specified") Then
                DisplayAndHandleException(exc, True)

            End If

        End Try

    End Sub

    ''' <summary>
    ''' Follows the same pattern as the FAQ handler, for the online help page.
    ''' </summary>
    Private Sub OnlineHelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OnlineHelpToolStripMenuItem.Click

        Try
            System.Diagnostics.Process.Start("http://www.harborsoftware.example/help25")

        Catch exc As Exception
            g_objLogger.Log(exc, "")

            If Not exc.Message.ToLower.Contains("the system cannot find the file specified") Then
                DisplayAndHandleException(exc, True)

            End If

        End Try

    End Sub

    ''' <summary>
    ''' Follows the same pattern again, for the purchase page.
    ''' </summary>
    Private Sub PurchaseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PurchaseToolStripMenuItem.Click

        Try
            System.Diagnostics.Process.Start("http://www.harborsoftware.example/select-product.aspx")

        Catch exc As Exception
            g_objLogger.Log(exc, "")

            If Not exc.Message.ToLower.Contains("the system cannot find the file specified") Then
                DisplayAndHandleException(exc, True)

            End If

        End Try

    End Sub

#End Region

#Region "Global Exclude Rules"
    ''' <summary>
    ''' Although named for several boxes, this is wired only to txtStationEasyID. Selecting all text
    ''' on focus lets a typed value replace the old one.
    ''' </summary>
    Private Sub TextBoxes_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStationEasyID.GotFocus

        Try
            Dim m_txt As TextBox
            m_txt = sender
            m_txt.SelectAll()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)

        End Try

    End Sub

    ''' <summary>
    ''' Replaces the whole Global Exclude Rules list with built-in defaults after a Yes/No prompt.
    ''' No is the default button, so pressing Enter keeps the current rules.
    ''' </summary>
    Private Sub upbGERRestoreDefaults_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbGERRestoreDefaults.Click

        Dim vListviewItem As Windows.Forms.ListViewItem

        Try

            If MessageBox.Show("This will reset all of the Global Exclude Rules, are you sure you wish to continue?", "Reset", _
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then

                Return

            End If

            ' Clearing first means any user-added rules are discarded, not merged. The prompt
            ' above is the only guard against this.
            lvwGlobalExcludeRules.Items.Clear()

            ' Each row holds the rule type in the main column, then the path or pattern, then a
            ' description that may be empty. The types used are "File path is", "starts with",
            ' "ends with" and "contains", stored exactly as written.
            vListviewItem = lvwGlobalExcludeRules.Items.Add("File path ends with")
            vListviewItem.SubItems.Add(".crmlog")
            vListviewItem.SubItems.Add("")

            vListviewItem = lvwGlobalExcludeRules.Items.Add("File path is")
            vListviewItem.SubItems.Add("C:\hiberfil.sys")
            vListviewItem.SubItems.Add("Windows Hibernation File")

            vListviewItem = lvwGlobalExcludeRules.Items.Add("File path is")
            vListviewItem.SubItems.Add("C:\pagefil.sys")
            vListviewItem.SubItems.Add("Windows Page (Virtual Memory) File")

            vListviewItem = lvwGlobalExcludeRules.Items.Add("File path starts with")
            vListviewItem.SubItems.Add("C:\WINNT\SRC")
            vListviewItem.SubItems.Add("")

            vListviewItem = lvwGlobalExcludeRules.Items.Add("File path starts with")
            vListviewItem.SubItems.Add("C:\WINNT\DEBUG")
            vListviewItem.SubItems.Add("")

            vListviewItem = lvwGlobalExcludeRules.Items.Add("File path starts with")
            vListviewItem.SubItems.Add("C:\WINDOWS\SRC")
            vListviewItem.SubItems.Add("")

            vListviewItem = lvwGlobalExcludeRules.Items.Add("File path starts with")
            vListviewItem.SubItems.Add("C:\WINDOWS\DEBUG")
            vListviewItem.SubItems.Add("")

            vListviewItem = lvwGlobalExcludeRules.Items.Add("File path starts with")
            vListviewItem.SubItems.Add("C:\RECYCLER")
            vListviewItem.SubItems.Add("Recycling Bin")

            vListviewItem = lvwGlobalExcludeRules.Items.Add("File path starts with")
            vListviewItem.SubItems.Add("C:\RECYCLED")
            vListviewItem.SubItems.Add("Recycling Bin")

            vListviewItem = lvwGlobalExcludeRules.Items.Add("File path ends with")
            vListviewItem.SubItems.Add(".sys")
            vListviewItem.SubItems.Add("System Files")

            vListviewItem = lvwGlobalExcludeRules.Items.Add("File path ends with")
            vListviewItem.SubItems.Add("NTUSER.DAT")
            vListviewItem.SubItems.Add("Windows DAT File")

            vListviewItem = lvwGlobalExcludeRules.Items.Add("File path ends with")
            vListviewItem.SubItems.Add("UsrClass.dat")
            vListviewItem.SubItems.Add("Windows DAT File")

            ' This is the only "contains" rule. It matches that folder name at any depth and on
            ' any drive, unlike the rules rooted at C:.
            vListviewItem = lvwGlobalExcludeRules.Items.Add("File path contains")
            vListviewItem.SubItems.Add("\System Volume Information\")
            vListviewItem.SubItems.Add("System Data")

            vListviewItem = lvwGlobalExcludeRules.Items.Add("File path starts with")
            vListviewItem.SubItems.Add("C:\Windows\CSC")
            vListviewItem.SubItems.Add("Client Side Cache")

            vListviewItem = lvwGlobalExcludeRules.Items.Add("File path starts with")
            vListviewItem.SubItems.Add("C:\Windows\Debug")
            vListviewItem.SubItems.Add("Winlogon Debug")

            vListviewItem = lvwGlobalExcludeRules.Items.Add("File path is")
            vListviewItem.SubItems.Add("C:\Windows\netlogon.chg")
            vListviewItem.SubItems.Add("Microsoft Writer (Bootable State)")

            vListviewItem = lvwGlobalExcludeRules.Items.Add("File path is")
            vListviewItem.SubItems.Add("C:\Windows\repair\asr.err")
            vListviewItem.SubItems.Add("ASR Error File")

            vListviewItem = lvwGlobalExcludeRules.Items.Add("File path is")
            vListviewItem.SubItems.Add("C:\Windows\repair\asr.log")
            vListviewItem.SubItems.Add("ASR Log File")

            vListviewItem = lvwGlobalExcludeRules.Items.Add("File path is")
            vListviewItem.SubItems.Add("C:\Windows\schedlgu.txt")
            vListviewItem.SubItems.Add("Task Scheduler")

            vListviewItem = lvwGlobalExcludeRules.Items.Add("File path starts with")
            vListviewItem.SubItems.Add("C:\Windows\SoftwareDistribution")
            vListviewItem.SubItems.Add("SUS Client")

            vListviewItem = lvwGlobalExcludeRules.Items.Add("File path starts with")
            vListviewItem.SubItems.Add("C:\Windows\system32\CatRoot2\")
            vListviewItem.SubItems.Add("Catalog Database")

            vListviewItem = lvwGlobalExcludeRules.Items.Add("File path is")
            vListviewItem.SubItems.Add("C:\WINDOWS\system32\MSDtc\MSDTC.LOG")
            vListviewItem.SubItems.Add("MS Distributed Transaction Coordinator")

            vListviewItem = lvwGlobalExcludeRules.Items.Add("File path is")
            vListviewItem.SubItems.Add("C:\WINDOWS\system32\MSDtc\trace\dtctrace.log")
            vListviewItem.SubItems.Add("MS Distributed Transaction Coordinator")

            vListviewItem = lvwGlobalExcludeRules.Items.Add("File path starts with")
            vListviewItem.SubItems.Add("C:\WINDOWS\system32\NtmsData")
            vListviewItem.SubItems.Add("Microsoft Writer (Service State)")

            lvwGlobalExcludeRules.Tag = 1
            ' Columns are resized only after every row exists. HeaderSize fits each column to its
            ' header text.
            lvwGlobalExcludeRules.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)

        End Try

    End Sub

#End Region

#Region "Schedule"

    ''' <summary>
    ''' One handler serves every schedule control, including KeyUp from the options and the hours
    ''' and parent-job selectors. Any change therefore recomputes the page's visibility, captions
    ''' and next-run text.
    ''' </summary>
    Private Sub ScheduleCheckers(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles optScheduleNone.CheckedChanged, optScheduleHourly.CheckedChanged, optScheduleAfterBackup.CheckedChanged, _
        optScheduleDaily.CheckedChanged, optScheduleEveryDay.CheckedChanged, _
        optScheduleWeekly.CheckedChanged, optScheduleMonthly.CheckedChanged, optScheduleEveryWeekday.CheckedChanged, _
        chkSunday.CheckedChanged, chkMonday.CheckedChanged, chkTuesday.CheckedChanged, chkWednesday.CheckedChanged, _
        chkThursday.CheckedChanged, chkFriday.CheckedChanged, chkSaturday.CheckedChanged, cboScheduleWeekDay.SelectedIndexChanged, _
        cboScheduleMonthDay.SelectedIndexChanged, nudScheduleHours.ValueChanged, cboBackupParentJob.SelectedIndexChanged, _
        optScheduleEveryDay.KeyUp, optScheduleEveryWeekday.KeyUp, optScheduleHourly.KeyUp, optScheduleMonthly.KeyUp, optScheduleWeekly.KeyUp

        Try

            ' The time picker is hidden for the choices that need no time of day: none, hourly and
            ' after-backup.
            If optScheduleNone.Checked Or optScheduleHourly.Checked Or optScheduleAfterBackup.Checked Then
                dtpScheduleTime.Visible = False
                lblScheduleTime.Visible = False

            Else
                dtpScheduleTime.Visible = True
                lblScheduleTime.Visible = True

            End If

            ' Day boxes are hidden for monthly, weekly, none and after-backup, and the every-day
            ' and every-weekday choices preset them. Hourly, daily, or no option checked, fall
            ' through to the last branch.
            If optScheduleMonthly.Checked Or optScheduleWeekly.Checked Or optScheduleNone.Checked Or optScheduleAfterBackup.Checked Then
                HideScheduleChecks()

            ElseIf optScheduleEveryDay.Checked Then
                ShowScheduleChecks(False)
                ' Each assignment that changes a box raises its CheckedChanged, which re-enters
                ' this handler. That pass takes the same branch and assigns the same values, which
                ' raise no further events, so the recursion stops.
                chkSunday.Checked = True
                chkMonday.Checked = True
                chkTuesday.Checked = True
                chkWednesday.Checked = True
                chkThursday.Checked = True
                chkFriday.Checked = True
                chkSaturday.Checked = True

            ElseIf optScheduleEveryWeekday.Checked Then
                ' For example, choosing every weekday leaves Monday through Friday checked and
                ' clears Sunday and Saturday.
                ShowScheduleChecks(False)
                chkSunday.Checked = False
                chkMonday.Checked = True
                chkTuesday.Checked = True
                chkWednesday.Checked = True
                chkThursday.Checked = True
                chkFriday.Checked = True
                chkSaturday.Checked = False

            Else
                ' This branch is reached for hourly, for daily, or when no option is checked. It
                ' is the only place ShowScheduleChecks receives True.
                ShowScheduleChecks(True)

            End If

            ' The month-day and week-day lists appear only while their own option is selected.
            cboScheduleMonthDay.Visible = optScheduleMonthly.Checked
            cboScheduleWeekDay.Visible = optScheduleWeekly.Checked

            ' The selected option's caption gains a trailing word, such as "Once a week on", so it
            ' reads on into the list made visible above.
            If optScheduleWeekly.Checked Then
                optScheduleWeekly.Text = "Once a week on"
            Else
                optScheduleWeekly.Text = "Once a week"
            End If

            If optScheduleMonthly.Checked Then
                optScheduleMonthly.Text = "Once a month on the"
            Else
                optScheduleMonthly.Text = "Once a month"
            End If

            ' The hour count and its label appear only for hourly, along with the longer caption.
            If optScheduleHourly.Checked Then
                nudScheduleHours.Visible = True
                lblScheduleHourly.Visible = True
                optScheduleHourly.Text = "Hourly every"
            Else
                nudScheduleHours.Visible = False
                lblScheduleHourly.Visible = False
                optScheduleHourly.Text = "Hourly"
            End If

            ' The next-run text is computed last, after every visibility and check change, so it
            ' reflects the page's final state.
            txtScheduleNextRun.Text = DetermineScheduleNextRunMessage(Nothing)

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)

        End Try

    End Sub

#End Region

#Region "Control Buttons"

#Region "Start Tab"

    ''' <summary>
    ''' Returns to the job view tab if tbcIO holds it, otherwise to the type-of-backup tab, then
    ''' removes the name tab from tbcIO.
    ''' </summary>
    Private Sub uscStartBackup_BackClicked() Handles uscStartBackup.BackClicked

        Try
            If tbcIO.TabPages.Contains(tabJobView) Then
                ShowTab(tabJobView, True)

            Else
                ShowTab(tabJobTypeOfBackup, True)

            End If

            ' The target tab is shown before the current one is removed, so the selection lands on
            ' a chosen page rather than wherever TabControl moves it when a selected page
            ' disappears.
            tbcIO.TabPages.Remove(tabJobName)

        Catch exc As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(exc, "")
            DisplayAndHandleException(exc, True)

        End Try

    End Sub

    ''' <summary>
    ''' The help page depends on the job type: Backup gets the backup page and every other type gets
    ''' the offsite page.
    ''' </summary>
    Private Sub uscStartBackup_HelpClicked() Handles uscStartBackup.HelpClicked

        Try
            If m_enmCurrentSimpleViewJobType = Job.JobTypes.Backup Then
                System.Diagnostics.Process.Start("http://www.harborsoftware.example/help25/backupname.aspx")

            Else
                System.Diagnostics.Process.Start("http://www.harborsoftware.example/help25/offsitebackupname.aspx")

            End If

        Catch exc As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(exc, "")
            DisplayAndHandleException(exc, True)

        End Try

    End Sub

    ''' <summary>
    ''' The wizard moves on only when IsSimpleStartTabValid(True) returns True. Otherwise the
    ''' current page stays in place.
    ''' </summary>
    Private Sub uscStartBackup_NextClicked() Handles uscStartBackup.NextClicked

        Try
            If IsSimpleStartTabValid(True) Then
                ShowTab(tabJobBackupType, True)

            End If

        Catch exc As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(exc, "")
            DisplayAndHandleException(exc, True)

        End Try

    End Sub

#End Region

#Region "What Tab"

    ''' <summary>
    ''' Unconditionally steps back to the backup-type tab and removes the What tab.
    ''' </summary>
    Private Sub uscWhatBackup_BackClicked() Handles uscWhatBackup.BackClicked

        Try
            ShowTab(tabJobBackupType, True)
            tbcIO.TabPages.Remove(tabJobWhat)

        Catch exc As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(exc, "")
            DisplayAndHandleException(exc, True)

        End Try

    End Sub

    Private Sub uscWhatBackup_HelpClicked() Handles uscWhatBackup.HelpClicked

        Try
            ' The help text comes from an embedded resource string rather than a web page.
            ShowHelpMessage("What to Backup", My.Resources.HelpWhatToBackup)

        Catch exc As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(exc, "")
            DisplayAndHandleException(exc, True)

        End Try

    End Sub

    ''' <summary>
    ''' After validation, Backup jobs go to the backup destination tab with the destination box
    ''' focused. Every other job type goes to the transfer destination tab.
    ''' </summary>
    Private Sub uscWhatBackup_NextClicked() Handles uscWhatBackup.NextClicked

        Try
            If IsSimpleWhatTabValid(True) Then
                If m_enmCurrentSimpleViewJobType = Job.JobTypes.Backup Then
                    ShowTab(tabJobWhereBackup, True)
                    txtJobDestination.Focus()

                Else
                    ShowTab(tabJobWhereTransfer, True)

                End If

            End If

        Catch exc As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(exc, "")
            DisplayAndHandleException(exc, True)

        End Try

    End Sub

#End Region

#Region "Destination Tab"

    ''' <summary>
    ''' Steps back to the What tab when tbcIO contains it. The Contains check covers the case where
    ''' that tab is absent, falling back to the backup-type tab.
    ''' </summary>
    Private Sub uscWhereBackup_BackClicked() Handles uscWhereBackup.BackClicked

        Try
            If tbcIO.TabPages.Contains(tabJobWhat) Then
                ShowTab(tabJobWhat, True)

            Else
                ShowTab(tabJobBackupType, True)

            End If

            tbcIO.TabPages.Remove(tabJobWhereBackup)

        Catch exc As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(exc, "")
            DisplayAndHandleException(exc, True)

        End Try

    End Sub

    Private Sub uscWhereBackup_HelpClicked() Handles uscWhereBackup.HelpClicked

        Try
            System.Diagnostics.Process.Start("http://www.harborsoftware.example/help25/backupwhere.aspx")

        Catch exc As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(exc, "")
            DisplayAndHandleException(exc, True)

        End Try

    End Sub

    ''' <summary>
    ''' Uses the same job-type split as the start help, choosing between the two compression pages.
    ''' </summary>
    Private Sub uscOutput_HelpClicked() Handles uscOutput.HelpClicked

        Try
            If m_enmCurrentSimpleViewJobType = Job.JobTypes.Backup Then
                System.Diagnostics.Process.Start("http://www.harborsoftware.example/help25/backupcompression.aspx")

            Else
                System.Diagnostics.Process.Start("http://www.harborsoftware.example/help25/offsitebackupcompression.aspx")

            End If

        Catch exc As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(exc, "")
            DisplayAndHandleException(exc, True)

        End Try

    End Sub

    ''' <summary>
    ''' Both destination pages lead to the output tab once their own validation passes.
    ''' </summary>
    Private Sub uscWhereBackup_NextClicked() Handles uscWhereBackup.NextClicked

        Try
            If IsSimpleWhereBackupTabValid(True) Then
                ShowTab(tabJobOutput, True)

            End If

        Catch exc As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(exc, "")
            DisplayAndHandleException(exc, True)

        End Try

    End Sub

    ''' <summary>
    ''' Follows the same back rule as the backup destination page, but removes the transfer tab
    ''' instead.
    ''' </summary>
    Private Sub uscWhereTransfer_BackClicked() Handles uscWhereTransfer.BackClicked

        Try
            If tbcIO.TabPages.Contains(tabJobWhat) Then
                ShowTab(tabJobWhat, True)

            Else
                ShowTab(tabJobBackupType, True)

            End If

            tbcIO.TabPages.Remove(tabJobWhereTransfer)

        Catch exc As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(exc, "")
            DisplayAndHandleException(exc, True)

        End Try

    End Sub

    Private Sub uscWhereTransfer_HelpClicked() Handles uscWhereTransfer.HelpClicked

        Try
            System.Diagnostics.Process.Start("http://www.harborsoftware.example/help25/offsitebackupwhere.aspx")

        Catch exc As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(exc, "")
            DisplayAndHandleException(exc, True)

        End Try


    End Sub

    Private Sub uscWhereTransfer_NextClicked() Handles uscWhereTransfer.NextClicked

        Try
            If IsSimpleWhereTransferTabValid(True) Then
                ShowTab(tabJobOutput, True)

            End If

        Catch exc As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(exc, "")
            DisplayAndHandleException(exc, True)

        End Try

    End Sub

#End Region

#Region "Purge Tab"

    ''' <summary>
    ''' The purge tab follows the schedule tab, so Back returns there.
    ''' </summary>
    Private Sub uscPurge_BackClicked() Handles uscPurge.BackClicked

        Try
            ShowTab(tabJobSchedule, True)
            tbcIO.TabPages.Remove(tabJobPurge)

        Catch exc As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(exc, "")
            DisplayAndHandleException(exc, True)

        End Try

    End Sub

    Private Sub uscPurge_HelpClicked() Handles uscPurge.HelpClicked

        Try
            ' As with the online help items, a "cannot find the file" error is logged but not
            ' shown.
            System.Diagnostics.Process.Start("http://www.harborsoftware.example/bestpractices2.aspx")

        Catch exc As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(exc, "")

            If Not exc.Message.ToLower.Contains("the system cannot find the file specified") Then
                DisplayAndHandleException(exc, True)

            End If

        End Try

    End Sub

    ''' <summary>
    ''' There is no validation here: Next moves straight to the power options tab.
    ''' </summary>
    Private Sub uscPurge_NextClicked() Handles uscPurge.NextClicked

        Try
            ShowTab(tabJobPowerOptions, True)

        Catch exc As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(exc, "")
            DisplayAndHandleException(exc, True)

        End Try

    End Sub

#End Region

#Region "Power Options"

    ''' <summary>
    ''' Backup jobs return to purge and Transfer jobs return to schedule. For any other type no tab
    ''' is shown, but the power options tab is still removed.
    ''' </summary>
    Private Sub uscPowerOptions_BackClicked() Handles uscPowerOptions.BackClicked

        Try
            If m_enmCurrentSimpleViewJobType = Job.JobTypes.Backup Then
                ShowTab(tabJobPurge, True)

            ElseIf m_enmCurrentSimpleViewJobType = Job.JobTypes.Transfer Then
                ShowTab(tabJobSchedule, True)

            End If

            tbcIO.TabPages.Remove(tabJobPowerOptions)

        Catch exc As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(exc, "")
            DisplayAndHandleException(exc, True)

        End Try

    End Sub

#End Region

#End Region
End Class
