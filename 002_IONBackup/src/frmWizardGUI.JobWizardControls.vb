' Event handlers for the job wizard and restore pages of the main wizard form, keeping dependent
' controls visible, enabled and filled in step with the user's choices. Several handlers call each
' other directly so the screen refreshes even when no event fires: the output type handler runs
' the encryption handler, the date checkbox handler runs the naming example handler, and the
' restore buttons run the job selection handlers. Exchange storage groups, SQL Server instances
' and databases come from local calls when the engine's station ID equals this machine's
' GlobalSettings station ID. Otherwise they come from a request sent to the engine followed by a
' blocking wait for a reply of a given event type. Each event handler logs caught exceptions
' through g_objLogger, and all but the SQL connect link then pass them to
' DisplayAndHandleException.
Option Strict Off
Imports System.Net.Mail
Imports System.Collections.Generic
Imports System.Linq
Imports System.Xml.Serialization
Imports System.IO
Imports System.Security.Cryptography
Imports Microsoft.Win32
Imports System.Management


Partial Public Class frmWizardGUI
	Inherits System.Windows.Forms.Form
#Region "Job Wizard GUI + Validation"
	Private Sub cboType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBackupType.SelectedIndexChanged
		Try
			Dim strMsg As String
			' Incremental, differential and transfer types all depend on an existing job, so they
			' are checked before the description is shown and rejected by switching the combo back
			' to a standalone type.
			If cboBackupType.Text = "Incremental" Or cboBackupType.Text = "Differential" Then
				'Check if there are any full backups
				If Not Job.AreThereAnyFullBackups(IONengine, 0) Then
					If cboBackupType.Text = "Incremental" Then
						strMsg = "An incremental"
					Else
						strMsg = "A differential"
					End If
					MessageBox.Show(strMsg & " backup works off of a full backup job.  Please configure a full backup job first.")
					' If "Full" is one of the list items, setting Text selects it and raises this
					' handler again, which fills in the Full description. The Return keeps this
					' run from going on to describe the rejected type.
					cboBackupType.Text = "Full"
					Return
				End If

			ElseIf cboBackupType.Text = "Transfer of Local Backup" Then
				' Under Option Strict Off the job count is converted to Boolean, so a count of
				' zero becomes False and the message is shown, while any other count passes.
				If Not Job.GetBackupJobCount(IONengine) Then
					MessageBox.Show("You must first configure a backup job if you wish to transfer one off-site.")
					cboBackupType.Text = "File"
					Return
				End If
			End If

			' Hidden by default and shown again only for a transfer, so a choice made for a
			' transfer does not stay visible after switching to another type.
			optScheduleAfterBackup.Visible = False

			Select Case cboBackupType.Text
				Case "Full" 'full backup
					rtbBackupTypeMsg.Text = "This, as the name suggests, creates a full backup of each file you select. If this is your first backup, full is definitely the choice for you."
					lblOf.Visible = False
					cboBackupParentJob.Visible = False
				Case "Differential"
					rtbBackupTypeMsg.Text = "This will back up each file that has changed since the last full backup. You will need to choose a full backup to base your differential on."
					lblOf.Visible = True
					cboBackupParentJob.Visible = True
				Case "Incremental"
					rtbBackupTypeMsg.Text = "This will backup each file that has changed since the last incremental. You will need to choose a full backup to base your incremental on."
					lblOf.Visible = True
					cboBackupParentJob.Visible = True
				Case "File"
					rtbBackupTypeMsg.Text = "This allows you to select individual files you would like to transfer to your off-site location."
					lblOf.Visible = False
					cboBackupParentJob.Visible = False
				Case "Transfer of Local Backup"
					rtbBackupTypeMsg.Text = "This allows you to transfer any local backup off-site automatically. You will need to choose a full backup to base this transfer on."
					lblOf.Visible = True
					cboBackupParentJob.Visible = True
					optScheduleAfterBackup.Visible = True
					optScheduleAfterBackup.Checked = True
			End Select
		Catch ex As Exception
			g_objLogger.Log(ex, "")
			DisplayAndHandleException(ex, True)
		End Try
	End Sub
	Private Sub NamingConvetionExampleHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtJobDestination.TextChanged, cboJobNamingConvention.SelectedIndexChanged, cboJobNamingConvention.TextChanged
		Try
			' With a blank destination there is nothing to build a sample path from, so the
			' example box is cleared instead.
			If txtJobDestination.Text.Trim() = "" Then
				txtJobExample.Text = ""
			ElseIf chkJobNameAppendDate.Checked Then
				' When dates are appended, the pattern is "[Job Name] " followed by the convention
				' chosen in the combo; otherwise the fixed job-name convention is used on its own.
				txtJobExample.Text = GetExampleOfNamingConvention(txtJobName.Text, "[Job Name] " & cboJobNamingConvention.Text, txtJobDestination.Text)
			Else
				txtJobExample.Text = GetExampleOfNamingConvention(txtJobName.Text, m_strCONVENTION_JOBNAME, txtJobDestination.Text)
			End If
		Catch ex As Exception
			g_objLogger.Log(ex, "")
			DisplayAndHandleException(ex, True)
		End Try
	End Sub
	Private Sub chkJobNameAppendDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkJobNameAppendDate.CheckedChanged
		Try
			cboJobNamingConvention.Visible = chkJobNameAppendDate.Checked
			' Selecting index 0 raises the combo's SelectedIndexChanged event, which already
			' refreshes the example. The explicit call below still covers unchecking and the case
			' where a convention was already chosen.
			If chkJobNameAppendDate.Checked And cboJobNamingConvention.Text = "" Then
				cboJobNamingConvention.SelectedIndex = 0 'Default to first item 
			End If

			NamingConvetionExampleHandler(sender, e)
		Catch ex As Exception
			g_objLogger.Log(ex, "")
			DisplayAndHandleException(ex, True)
		End Try
	End Sub
	''' <summary>
	''' The seven day checkboxes are always made visible; blnEnabled decides only whether the user
	''' can change them.
	''' </summary>
	Private Sub ShowScheduleChecks(ByVal blnEnabled As Boolean)
		chkSunday.Visible = True
		chkMonday.Visible = True
		chkTuesday.Visible = True
		chkWednesday.Visible = True
		chkThursday.Visible = True
		chkFriday.Visible = True
		chkSaturday.Visible = True
		chkSunday.Enabled = blnEnabled
		chkMonday.Enabled = blnEnabled
		chkTuesday.Enabled = blnEnabled
		chkWednesday.Enabled = blnEnabled
		chkThursday.Enabled = blnEnabled
		chkFriday.Enabled = blnEnabled
		chkSaturday.Enabled = blnEnabled
	End Sub
	Private Sub HideScheduleChecks()
		chkSunday.Visible = False
		chkMonday.Visible = False
		chkTuesday.Visible = False
		chkWednesday.Visible = False
		chkThursday.Visible = False
		chkFriday.Visible = False
		chkSaturday.Visible = False
	End Sub
	Private Sub cboOutputType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboOutputType.SelectedIndexChanged
		Try
			' Compression and encryption are only offered for the zip output; any other output
			' hides them along with their labels.
			If cboOutputType.Text = m_strBACKUP_OUTPUT_ZIP Then
				cboOutputCompression.Visible = True
				lblOutputCompression.Visible = True
				cboOutputEncryption.Visible = True
				lblOutputEncryption.Visible = True

				'Set default value for compression
				If cboOutputCompression.Text = "" Then
					cboOutputCompression.Text = m_strBACKUP_COMPRESSION_NORMAL
				End If
				If cboOutputEncryption.Text = "" Then
					'set default value for encryption
					cboOutputEncryption.Text = m_strBACKUP_ENCRYPTION_NONE
				End If

			Else 'tar is selected
				cboOutputCompression.Visible = False
				lblOutputCompression.Visible = False
				cboOutputEncryption.Visible = False
				lblOutputEncryption.Visible = False
			End If
			' Run directly so the password field follows the current encryption setting each time
			' the output type changes.
			cboOutputEncryption_SelectedIndexChanged(sender, e)
		Catch ex As Exception
			g_objLogger.Log(ex, "")
			DisplayAndHandleException(ex, True)
		End Try
	End Sub
	Private Sub cboOutputEncryption_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboOutputEncryption.SelectedIndexChanged
		Try
			' Any of the AES strengths or standard encryption needs a password; every other value
			' hides the password box and its label.
			If cboOutputEncryption.Text = m_strBACKUP_ENCRYPTION_AES_128 _
			Or cboOutputEncryption.Text = m_strBACKUP_ENCRYPTION_AES_192 _
			Or cboOutputEncryption.Text = m_strBACKUP_ENCRYPTION_AES_256 _
			Or cboOutputEncryption.Text = m_strBACKUP_ENCRYPTION_STANDARD Then
				txtOutputPassword.Visible = True
				lblOutputPassword.Visible = True
			Else
				txtOutputPassword.Visible = False
				lblOutputPassword.Visible = False
			End If

			' Unchecking raises chkOutputShowPassword_CheckedChanged when the box was checked,
			' which masks the password again, so a password never stays in plain text after the
			' encryption changes.
			chkOutputShowPassword.Checked = False
		Catch ex As Exception
			g_objLogger.Log(ex, "")
			DisplayAndHandleException(ex, True)
		End Try
	End Sub
	Private Sub chkOutputShowPassword_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOutputShowPassword.CheckedChanged
		Try
			If chkOutputShowPassword.Checked Then
				' A PasswordChar of Chr(0) turns masking off in a WinForms TextBox, so the
				' password shows as typed.
				txtOutputPassword.PasswordChar = Chr(0)
			Else
				txtOutputPassword.PasswordChar = "#"c
			End If
		Catch ex As Exception
			g_objLogger.Log(ex, "")
			DisplayAndHandleException(ex, True)
		End Try
	End Sub
	Private Sub upbExtraEditCommands_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbExtraEditCommands.Click
		Try
			' The dialog is created once and kept in a field, so the commands configured in it
			' persist between openings. The summary text counts the rows in its list view after
			' OK.
			If m_frmConfigureCommands Is Nothing Then
				m_frmConfigureCommands = New frmEditCommands(Nothing, Nothing, IONengine, Me)
			End If
			If m_frmConfigureCommands.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
				If m_frmConfigureCommands.lvwSettingsCommands.Items.Count = 0 Then
					txtExtraCommands.Text = "Not Configured"
				Else
					txtExtraCommands.Text = m_frmConfigureCommands.lvwSettingsCommands.Items.Count.ToString & " configured"
				End If
			End If
		Catch ex As Exception
			g_objLogger.Log(ex, "")
			DisplayAndHandleException(ex, True)
		End Try
	End Sub
	Private Sub upbExtraExcludeRules_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbExtraExcludeRules.Click
		Try
			' Kept in a field like the commands dialog, so exclude rules entered earlier are still
			' there when it is reopened; Cancel leaves the summary text unchanged.
			If m_frmConfigureExcludeRules Is Nothing Then
				m_frmConfigureExcludeRules = New frmEditExcludeRules(Nothing, Nothing, IONengine, Me)
			End If
			If m_frmConfigureExcludeRules.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
				If m_frmConfigureExcludeRules.lvwExcludeRules.Items.Count = 0 Then
					txtExtraExcludeRules.Text = "Not Configured"
				Else
					txtExtraExcludeRules.Text = m_frmConfigureExcludeRules.lvwExcludeRules.Items.Count.ToString & " configured"
				End If
			End If
		Catch ex As Exception
			g_objLogger.Log(ex, "")
			DisplayAndHandleException(ex, True)
		End Try
	End Sub

#End Region

	Private Sub cboRestoreChooseJob_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboRestoreChooseJob.SelectedIndexChanged
		Try
			Dim objJob As New Job(m_rmsIONengine)
			Dim blnEnabled As Boolean = True
			' With no job chosen, the details and backup grid are cleared and the statistics
			' controls are disabled at the end of this handler.
			If cboRestoreChooseJob.Text = "" Then
				txtRestoreBackupDestination.Clear()
				txtRestoreBackupType.Clear()
				dgvRestoreChooseBackup.DataSource = Nothing
				blnEnabled = False
			Else
				objJob.SetByName(cboRestoreChooseJob.Text)
				' The job's ID is stored in the combo's Tag, so later code can reach the selected
				' job without looking it up by name again.
				cboRestoreChooseJob.Tag = objJob.ID
				If objJob.Type = Job.JobTypes.Backup Then
					txtRestoreBackupType.Text = "Local Backup"
					' Only differential and incremental jobs get their backup type appended,
					' giving for example "Local Backup [Incremental]".
					If objJob.BackupType = Job.BackupTypes.Differential Or objJob.BackupType = Job.BackupTypes.Incremental Then
						txtRestoreBackupType.Text &= " [" & objJob.BackupType.ToString & "]"
					End If
					txtRestoreBackupDestination.Text = objJob.Destination
				ElseIf objJob.Type = Job.JobTypes.Transfer Then
					txtRestoreBackupType.Text = "Off-Site Backup"
					Dim objStationStorage As New StoredStations
					' Off-site jobs show the name of the destination station rather than a path; a
					' failed station lookup shows a placeholder instead.
					If objStationStorage.SetByID(objJob.DestinationStationID) = BaseObj.ReturnValue.Success Then
						txtRestoreBackupDestination.Text = objStationStorage.Name
					Else 'Looking up station name failed - this could be because the station was removed or re-installed (stations are created with new IDs upon re-install).
						txtRestoreBackupDestination.Text = "Error - refresh needed"
					End If
				End If

				'Add backup list
				Dim objBackups As New BackupRecords(m_rmsIONengine)
				' The grid is bound to the backup records of the chosen job; when the lookup does
				' not succeed, the grid keeps whatever it showed before.
				If objBackups.SetByJobID(objJob.ID) = BaseObj.ReturnValue.Success Then
					dgvRestoreChooseBackup.DataSource = objBackups.GetPrettyDataView
					' ID, Job ID and StatusValue stay in the data view but are hidden, and the
					' remaining columns are reordered so that Status comes first.
					dgvRestoreChooseBackup.Columns("ID").Visible = False
					dgvRestoreChooseBackup.Columns("Job ID").Visible = False
					dgvRestoreChooseBackup.Columns("StatusValue").Visible = False

					dgvRestoreChooseBackup.Columns("Status").DisplayIndex = 0
					dgvRestoreChooseBackup.Columns("Start Time").DisplayIndex = 1
					dgvRestoreChooseBackup.Columns("End Time").DisplayIndex = 2
					dgvRestoreChooseBackup.Columns("Location").DisplayIndex = 3

					' DoEvents lets the grid finish binding and drawing before columns are sized
					' to the displayed cells.
					Application.DoEvents()
					dgvRestoreChooseBackup.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
					Application.DoEvents()
					' Selects the first backup by default. If the bound view has no rows, Rows(0)
					' raises an exception, which the Catch below logs and displays.
					dgvRestoreChooseBackup.Rows(0).Selected = True
				End If

			End If
			' The statistics group's child controls follow blnEnabled, so they are usable only
			' while a job is chosen.
			For Each ctrl As Control In grpRestoreStats.Controls
				ctrl.Enabled = blnEnabled
			Next
			Application.DoEvents()
		Catch ex As Exception
			g_objLogger.Log(ex, "")
			DisplayAndHandleException(ex, True)
		End Try
	End Sub
	Private Sub dgvRestoreChooseBackup_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvRestoreChooseBackup.SelectionChanged
		Try
			If dgvRestoreChooseBackup.SelectedRows.Count > 0 Then
			End If
		Catch ex As Exception
			g_objLogger.Log(ex, "")
			DisplayAndHandleException(ex, True)
		End Try
	End Sub
	Private Sub upbRestoreBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbRestoreBackup.Click
		Try
			' The job list is refilled each time the restore page is opened, and the selection
			' handler is then run directly so the details match whatever job the combo now shows.
			PopulateSavedJobs(cboRestoreChooseJob, False)

			cboRestoreChooseJob_SelectedIndexChanged(sender, e)

			Me.Cursor = Cursors.Default
			' The start tab is shown before the restore-type tab is removed from the tab control,
			' leaving the chosen restore page in place of the choice page.
			ShowTab(tabRestoreStart, True)
			tbcIO.TabPages.Remove(tabRestoreType)
		Catch ex As Exception
			g_objLogger.Log(ex, "")
			DisplayAndHandleException(ex, True)
		End Try
	End Sub
	Private Sub upbRestoreVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbRestoreVersion.Click
		Try
			' Same order of steps as the backup restore button: refill the jobs, refresh the
			' details, then swap the restore-type tab for the version restore tab.
			PopulateSavedJobs(cboRestoreVersionJob, False)
			cboRestoreVersionJob_SelectedIndexChanged(sender, e)

			Me.Cursor = Cursors.Default

			tabRestoreVersion.Text = "Version Restore"
			ShowTab(tabRestoreVersion, True)
			tbcIO.TabPages.Remove(tabRestoreType)
		Catch ex As Exception
			g_objLogger.Log(ex, "")
			DisplayAndHandleException(ex, True)
		End Try
	End Sub
	Private Sub upbOffsiteRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbVersionRestore.Click
		Try
			' Nothing happens without a selected node in the version viewer. Each node's Tag
			' carries a NodeInfo whose file ID is passed to a new progress form.
			If Me.uofVersions.SelectedNode IsNot Nothing Then
				m_frmRestoreSingleFileForm = New frmRestoreProgress
				Dim intFileID As Integer = CType(Me.uofVersions.SelectedNode.Tag, UniverseOffsiteFileViewer.NodeInfo).intFileID

				m_frmRestoreSingleFileForm.Show(Me, Me, intFileID)
			End If
		Catch ex As Exception
			g_objLogger.Log(ex, "")
			DisplayAndHandleException(ex, True)
		End Try
	End Sub
	Private Sub RestoreOpters_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optRestoreToOriginalLocation.CheckedChanged, optRestoreToAlternateLocation.CheckedChanged
		Try
			' The alternate path box and its browse button are usable only while restoring to an
			' alternate location.
			If optRestoreToAlternateLocation.Checked Then
				txtRestoreAlternateLocation.Enabled = True
				upbRestoreWhereBrowse.Enabled = True
			Else
				txtRestoreAlternateLocation.Enabled = False
				upbRestoreWhereBrowse.Enabled = False
			End If
		Catch ex As Exception
			g_objLogger.Log(ex, "")
			DisplayAndHandleException(ex, True)
		End Try
	End Sub

	Private Sub chkExchange_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkExchange.CheckedChanged
		Try
			If chkExchange.Checked Then
				Me.Cursor = Cursors.WaitCursor
				' The list is cleared before the request, so a failed request leaves it empty
				' rather than showing stale groups.
				lvwExchangeStorageGroups.Items.Clear()

				' Blocks until the engine answers with a storage groups reply; that reply is
				' parsed into success, server name, paths and message.
				Dim strReply As String = Me.SendMessageToIONengineAndWaitForReply(MessageTranslator.CreateExchangeStorageGroupsRequest, MessageTranslator.EventTypes.xoExchangeStorageGroupsReply)
				Dim objReply As MessageTranslator.xoExchangeStorageGroupsReply = MessageTranslator.GetExchangeStorageGroupsReply(strReply)
				If objReply.blnSuccess Then
					txtExchangeServerName.Text = objReply.strServerName
					For Each strPath As String In objReply.arlPaths
						' Each path is both key and text of its item, and every group starts
						' checked.
						Dim objItem As ListViewItem = lvwExchangeStorageGroups.Items.Add(strPath, strPath, 0)
						objItem.Checked = True 'By default, select all storage groups
					Next
				Else
					MessageBox.Show("Could not retrieve Exchange storage groups. [" & objReply.strMsg & "]", "Exchange", MessageBoxButtons.OK, MessageBoxIcon.Information)
					chkExchange.Checked = False
				End If

				Me.Cursor = Cursors.Default
			Else
				txtExchangeServerName.Clear()
			End If
			' Changing Enabled raises grpExchange_EnabledChanged, which copies the state to every
			' child control.
			grpExchange.Enabled = chkExchange.Checked
		Catch ex As Exception
			' Unchecking on error keeps the checkbox from claiming Exchange is configured when the
			' lookup failed, and the cursor is reset because the wait cursor may still be set.
			chkExchange.Checked = False
			Me.Cursor = System.Windows.Forms.Cursors.Default
			g_objLogger.Log(ex, "")
			DisplayAndHandleException(ex, True)
		End Try
	End Sub
	Private Sub grpExchange_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grpExchange.EnabledChanged
		Try
			For Each ctrl As Control In grpExchange.Controls
				ctrl.Enabled = grpExchange.Enabled
			Next
		Catch ex As Exception
			Me.Cursor = System.Windows.Forms.Cursors.Default
			g_objLogger.Log(ex, "")
			DisplayAndHandleException(ex, True)
		End Try
	End Sub
	Private Sub lnkSQLConnect_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSQLConnect.LinkClicked
		Try
			PopulateSQLDatabasesTreeView()
		Catch ex As Exception
			Me.Cursor = System.Windows.Forms.Cursors.Default
			g_objLogger.Log(ex, "")
			' Unlike the other handlers, connection errors are shown directly with the exception's
			' message and a SQL-specific caption.
			MessageBox.Show(ex.Message, "SQL Connect Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
		Finally
		End Try
	End Sub
	Private Sub chkSQLServer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSQLServer.CheckedChanged
		Try
			If chkSQLServer.Checked Then
				Dim blnSqlDmoIsInstalled As Boolean
				Dim strError As String = ""

				Dim objGS As New GlobalSettings
				' When the engine runs on this machine, the local client is checked directly, and
				' strError receives the reason if it is missing. For a remote engine the engine is
				' asked instead, and strError stays empty.
				If m_rmsIONengine.StationID = objGS.StationID Then 'Test for local machine's installation of SQL client (admin tools; sqlDMO) - used to backup a local SQL server.
					blnSqlDmoIsInstalled = SqlServer.IsSQLDMOInstalled(strError)
				Else
					blnSqlDmoIsInstalled = Me.IsSqlAvailable() 'Test for SQL client (sqlClient) on remote machine - used to restore files - we assume that if sqlClient can be loaded, that sqlDMO (admin tools is also installed)
				End If

				If Not (blnSqlDmoIsInstalled) Then
					MessageBox.Show("Cannot configure SQL Server databases because SQL Client is not installed." & vbCr & vbCr & "[" & strError & "]", "SQL Client Not Found", MessageBoxButtons.OK, MessageBoxIcon.Stop)
					' Unchecking raises this handler again with Checked False, and the group is
					' then disabled by the line below.
					chkSQLServer.Checked = False
				End If
			End If

			grpSQLServer.Enabled = chkSQLServer.Checked
		Catch ex As Exception
			chkSQLServer.Checked = False
			Me.Cursor = System.Windows.Forms.Cursors.Default
			g_objLogger.Log(ex, "")
			DisplayAndHandleException(ex, True)
		End Try
	End Sub
	Private Sub cboSQLChooseInstance_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSQLChooseInstance.DropDown
		Try
			' Disabled while the search runs and re-enabled in Finally. The search runs only when
			' the list is empty, so later drop-downs reuse the instances already found.
			cboSQLChooseInstance.Enabled = False

			If cboSQLChooseInstance.Items.Count = 0 Then
				PopulateSQLServerCombo(cboSQLChooseInstance)
				Application.DoEvents()
			End If
		Catch ex As Exception
			Me.Cursor = System.Windows.Forms.Cursors.Default
			g_objLogger.Log(ex, "")
			DisplayAndHandleException(ex, True)
		Finally
			cboSQLChooseInstance.Enabled = True
		End Try
	End Sub
	Private Sub PopulateSQLServerCombo(ByVal cbo As System.Windows.Forms.ComboBox)
		' The 45 given to the progress form is also the wait passed to the remote instance request
		' below.
		Dim objProgress As New frmProgress("Searching for SQL Server instances...", 45)
		Try
			objProgress.Show(Me)
			Application.DoEvents()

			Dim arlServers As ArrayList = Nothing 'This will hold the list of servers found.
			Dim objGS As New GlobalSettings
			' Local engines enumerate instances directly, while remote engines are asked and their
			' reply parsed into the same ArrayList shape.
			If m_rmsIONengine.StationID = objGS.StationID Then
				arlServers = SqlServer.GetAvailableSQLServerInstances
			Else
				Dim strReply As String = Me.SendMessageToIONengineAndWaitForReply(MessageTranslator.CreateSQLAvailableInstancesRequest, MessageTranslator.EventTypes.xoSQLAvailableInstancesReply, 45)
				arlServers = MessageTranslator.GetSQLAvailableInstancesReply(strReply)
			End If

			cbo.Items.Clear()
			' A Nothing result leaves the combo empty instead of raising an error.
			If Not (arlServers Is Nothing) Then
				For Each strServer As String In arlServers
					cbo.Items.Add(strServer)
				Next
			End If
			' Sorted makes the combo keep its items in alphabetical order.
			cbo.Sorted = True

			Application.DoEvents()
		Finally
			' The progress form is closed in Finally so it goes away even when the search throws,
			' and the exception then reaches the caller's Catch.
			objProgress.Close()
			Application.DoEvents()
			objProgress = Nothing
		End Try
	End Sub
	Private Sub PopulateSQLDatabasesTreeView()
		Dim objProgress As New frmProgress("Connecting to SQL Server and retrieving databases...", 60)
		objProgress.Show(Me)
		Application.DoEvents()

		Try
			Me.Cursor = Cursors.WaitCursor

			Dim strError As String = ""
			Dim arlDatabases As ArrayList = Nothing
			' BeginUpdate stops list redraws while items are added; the matching EndUpdate is in
			' Finally, so drawing resumes even after an error.
			lvwSQLDatabases.BeginUpdate()

			Dim objGS As New GlobalSettings
			If m_rmsIONengine.StationID = objGS.StationID Then
				' SQL Server authentication passes False and the typed credentials, while the
				' other option passes True with empty credentials. The remote request passes the
				' Windows option's state in the matching position.
				If optSQLAuthenticationSQLServer.Checked Then
					arlDatabases = SqlServer.GetDatabasesFromSQLServer(cboSQLChooseInstance.Text, _
																	   False, _
																	   txtSQLUsername.Text, _
																	   txtSQLPassword.Text _
																		)
				Else
					arlDatabases = SqlServer.GetDatabasesFromSQLServer(cboSQLChooseInstance.Text, True, "", "")
				End If
			Else
				Dim strReply As String = Me.SendMessageToIONengineAndWaitForReply(MessageTranslator.CreateSQLDatabaseRequest(cboSQLChooseInstance.Text, _
																														txtSQLUsername.Text, _
																														txtSQLPassword.Text, _
																														Me.optSQLAuthenticationWindows.Checked), _
																														MessageTranslator.EventTypes.xoSQLDatabasesReply, _
																														objProgress.Timeout _
																												)
				Dim objReply As MessageTranslator.xoSQLDatabasesReply = MessageTranslator.GetSQLDatabaseReply(strReply)
				If objReply.blnSuccess Then 'SUCCESS!
					arlDatabases = objReply.arlDBs
				Else 'FAILURE!
					strError = objReply.strMsg
				End If
			End If

			'Add databases to list if found
			lvwSQLDatabases.Items.Clear()
			' A Nothing list is the single failure signal for both local and remote paths; the
			' remote path also fills strError from the reply.
			If Not (arlDatabases Is Nothing) Then
				' Checkboxes let the user tick which databases to include, and items are sorted by
				' name once all are added.
				lvwSQLDatabases.CheckBoxes = True
				For Each strDbName As String In arlDatabases
					lvwSQLDatabases.Items.Add(strDbName, strDbName, 0)
				Next
				lvwSQLDatabases.Sort()
				Application.DoEvents()
			Else 'Failed to get list of databases
				' The progress form is closed before the message box so the message is not hidden
				' behind it; Finally closes it again regardless.
				objProgress.Close()
				MessageBox.Show("Databases could not be retrieved for the following reasons - " & strError, "SQL Server", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		Finally
			lvwSQLDatabases.EndUpdate()
			Me.Cursor = Cursors.Default
			objProgress.Close()
			objProgress = Nothing
		End Try
	End Sub
	Private Function IsSqlAvailable() As Boolean
		' Sends a SQL availability request to the engine and blocks until the matching reply
		' arrives, then returns the availability flag it carries.
		Dim strReply As String = Me.SendMessageToIONengineAndWaitForReply(MessageTranslator.CreateSQLokRequest, MessageTranslator.EventTypes.xoSQLokReply)
		Dim objReply As MessageTranslator.xoSQLokReply = MessageTranslator.GetSQLokReply(strReply)
		Return objReply.blnAvailable
	End Function

End Class
