' Drives several screens of the wizard form: the monitoring tab buttons, the incoming transfers
' status tab, the offsite version restore tab and a few welcome-screen launchers. The incoming
' transfer view reads the settings held in m_objGlobalSettings. It stores raw byte counts in text
' box Tags, has the size link handler render them, and then draws a sample folder tree from the
' naming fields. Offsite restore runs in order: upbWelcomeOffsite_Click fills the job list, the
' job combo loads backed-up file versions into uofVersions, and tree clicks or key presses show
' per-file details. Most event handlers log exceptions through g_objLogger and pass them to
' DisplayAndHandleException.
Imports ION_Backup.Wizard
Imports System.ServiceProcess
Imports System.IO
Imports System.Net.Mail
Imports µ
Imports System.Data.SqlClient
Imports DotNetLibrary
Imports Microsoft.Win32
Imports System.ComponentModel
Imports ION_Engine.GlobalSettings

Partial Public Class frmWizardGUI
    Inherits System.Windows.Forms.Form

#Region " Form Code "


#Region "Tab Monitoring"

    ''' <summary>
    ''' One handler serves the Enter event of all three monitoring tabs. It compares tabs by Name
    ''' and highlights the button of the selected tab with its "_md" image, putting the plain images
    ''' back on the other two buttons.
    ''' </summary>
    Private Sub tabMonitoringDudes_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabMonitoringWeb.Enter, tabMonitoringEmail.Enter, tabMonitoringPhone.Enter
        Try

            If tbcMonitoring.SelectedTab.Name = tabMonitoringEmail.Name Then
                upbMonitoringEmail.NormalImage = My.Resources.notification_btn_mail_md
                upbMonitoringWeb.NormalImage = My.Resources.notification_btn_web
                upbMonitoringPhone.NormalImage = My.Resources.notification_btn_phone
            ElseIf tbcMonitoring.SelectedTab.Name = tabMonitoringPhone.Name Then
                upbMonitoringEmail.NormalImage = My.Resources.notification_btn_mail
                upbMonitoringWeb.NormalImage = My.Resources.notification_btn_web
                upbMonitoringPhone.NormalImage = My.Resources.notification_btn_phone_md
            ElseIf tbcMonitoring.SelectedTab.Name = tabMonitoringWeb.Name Then
                upbMonitoringEmail.NormalImage = My.Resources.notification_btn_mail
                upbMonitoringWeb.NormalImage = My.Resources.notification_btn_web_md
                upbMonitoringPhone.NormalImage = My.Resources.notification_btn_phone
            Else
                ' default: either can occur when more than one tab is selected in the designer   
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            Me.DisplayAndHandleException(ex, True)
        End Try
    End Sub


    ''' <summary>
    ''' Has no Try block of its own, so exceptions reach its callers, which both catch them. A
    ''' registered workstation without CanReceive sees a not-licensed message and no settings. Other
    ''' license types go on to the receive state: Active shows the path, port, space and naming
    ''' fields, and anything else shows "Not set up" with only the Change button.
    ''' </summary>
    Private Sub PopulateIncomingTransfersTab()
        Dim objSettings As GlobalSettings = Me.m_objGlobalSettings
        ' The view-activity button is shown only while m_dtIncomingTransfers holds at least one
        ' row.
        If m_dtIncomingTransfers.Rows.Count > 0 Then
            Me.upbIncomingTransferViewActivity.Visible = True
        Else
            Me.upbIncomingTransferViewActivity.Visible = False
        End If
        'check whether enabled
        If objSettings.LicenseType = GlobalSettings.LicenseTypes.RegisteredWorkstation And Not objSettings.CanReceive Then
            Me.txtIncomingTransferCurrentStatus.Text = "This station is not licensed to receive transfers"
            Me.grpIncomingTransferSettings.Visible = False
            Me.upbIncomingTransferChange.Visible = False
        Else
            If objSettings.ReceiveState = GlobalSettings.ReceiveStates.Active Then
                Me.grpIncomingTransferSettings.Visible = True
                Me.txtIncomingTransferPath.Text = objSettings.ReceivePath
                Me.txtIncomingTransferPort.Text = objSettings.ServicePort.ToString
                Me.upbIncomingTransferChange.Visible = True
                'set the allocated space
                Me.txtIncomingTransferAllocatedSpace.Tag = (CLng(objSettings.AllocatedSpace) * 1024) * 1024  'to byte
                'set the used space
                If Directory.Exists(objSettings.ReceivePath) = True Then
                    ' These Tags hold byte counts for the size link handler to format, like the
                    ' allocated space Tag above. That Tag treats AllocatedSpace as megabytes: 500
                    ' becomes 500 * 1024 * 1024 = 524,288,000. The CLng comes first so the product
                    ' is computed as a Long.
                    Me.txtIncomingTransferUsedAllocatedSpace.Tag = UniverseDatabaseIndexViewer.GetSizeOfFolder(objSettings.ReceivePath, False, 0)

                    'and disk space
                    Dim diskFreeSpace As New IO.DriveInfo(Path.GetPathRoot(objSettings.ReceivePath))
                    ' Free and total sizes come from the drive at the root of the receive path, so
                    ' "D:\Incoming" is measured on "D:\".
                    Me.txtIncomingTransferFreeDiskSpace.Tag = diskFreeSpace.TotalFreeSpace
                    Me.txtIncomingTransferUserDiskSpace.Tag = diskFreeSpace.TotalSize
                Else
                    ' When the receive folder does not exist, all three figures are set to zero so
                    ' that values from an earlier load are not left in place.
                    Me.txtIncomingTransferUsedAllocatedSpace.Tag = 0
                    Me.txtIncomingTransferFreeDiskSpace.Tag = 0
                    Me.txtIncomingTransferUserDiskSpace.Tag = 0
                End If
                Me.txtIncomingTransferCurrentStatus.Text = "Able to receive transfers"
                'set the three transfer parameters
                If Me.m_objGlobalSettings.LicenseType = GlobalSettings.LicenseTypes.DataCenter Then
                    Me.txtIncomingTransferFourthFolder.Visible = True
                    Me.lblIncomingTransferFourthFolder.Visible = True
                Else
                    Me.txtIncomingTransferFourthFolder.Visible = False
                    Me.lblIncomingTransferFourthFolder.Visible = False
                End If

                ' ReceiveNamingConvention must split on "|" into exactly four parts, and the last
                ' part is always the date format. For a non-DataCenter license, "Station Name|Job
                ' Name|Date|yyyyMMdd" fills folders one to three in that order. For DataCenter,
                ' level one is fixed to "Customer ID" and the first three parts move down to
                ' levels two to four. Any other part count clears all five fields.
                Dim parameters() As String = objSettings.ReceiveNamingConvention.Split("|"c)
                If parameters.Length = 4 Then
                    If Me.m_objGlobalSettings.LicenseType = GlobalSettings.LicenseTypes.DataCenter Then
                        Me.txtIncomingTransferFirstFolder.Text = "Customer ID"
                        Me.txtIncomingTransferSecondFolder.Text = parameters(0)
                        Me.txtIncomingTransferThirdFolder.Text = parameters(1)
                        Me.txtIncomingTransferFourthFolder.Text = parameters(2)
                        Me.txtIncomingTransferDateFormat.Text = parameters(3)
                    Else
                        Me.txtIncomingTransferFirstFolder.Text = parameters(0)
                        Me.txtIncomingTransferSecondFolder.Text = parameters(1)
                        Me.txtIncomingTransferThirdFolder.Text = parameters(2)
                        Me.txtIncomingTransferDateFormat.Text = parameters(3)
                    End If
                Else
                    Me.txtIncomingTransferFirstFolder.Clear()
                    Me.txtIncomingTransferSecondFolder.Clear()
                    Me.txtIncomingTransferThirdFolder.Clear()
                    Me.txtIncomingTransferFourthFolder.Clear()
                    Me.txtIncomingTransferDateFormat.Clear()
                End If

                ' The link text is set to "Switch to GB", which does not contain "MB", and the
                ' handler is then called directly. The handler therefore takes its GB branch,
                ' shows the sizes in gigabytes and changes the link to "Switch to MB". The Nothing
                ' arguments are safe because the handler never reads sender or e.
                Me.lnkIncomingTransferSizeFormat.Text = "Switch to GB"

                Me.lnkIncomingTransferSizeFormat_LinkClicked(Nothing, Nothing)

                ' Must run after the folder and date fields above are filled, because the sample
                ' tree is built only from those text boxes.
                Me.PopulateTransferFolderExample()

            Else
                Me.grpIncomingTransferSettings.Visible = False
                Me.txtIncomingTransferCurrentStatus.Text = "Not set up"
                Me.upbIncomingTransferChange.Visible = True
            End If
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds the preview tree as a single chain, one nested "folder" node per level. A level
    ''' shows its label text, or the GetValueForDateFormat result for "Date". None of the Select
    ''' blocks has a Case Else, so a value that matches no case repeats the previous level's text,
    ''' or "" at the first level. Only the first level accepts "Customer ID".
    ''' </summary>
    Private Sub PopulateTransferFolderExample()
        Me.tvwIncomingTransferExample.Nodes.Clear()
        Dim nodCurrent As Windows.Forms.TreeNode
        Dim strText As String = ""
        'add the first level
        Select Case Me.txtIncomingTransferFirstFolder.Text
            Case "Date"
                ' An empty date format shows a placeholder instead of calling
                ' GetValueForDateFormat with nothing to format.
                If Me.txtIncomingTransferDateFormat.Text = "" Then
                    strText = "No date format supplied"
                Else
                    strText = Me.GetValueForDateFormat(Me.txtIncomingTransferDateFormat.Text)
                End If
            Case "Job Name"
                strText = "Job Name"
            Case "Station Name"
                strText = "Station Name"
            Case "Customer ID"
                strText = "Customer ID"
        End Select
        ' Nodes.Add takes the text as both key and caption and uses the "folder" image key for the
        ' normal and selected states.
        nodCurrent = Me.tvwIncomingTransferExample.Nodes.Add(strText, strText, "folder", "folder")
        'the second level
        Select Case Me.txtIncomingTransferSecondFolder.Text
            Case "Date"
                If Me.txtIncomingTransferDateFormat.Text = "" Then
                    strText = "No date format supplied"
                Else
                    strText = Me.GetValueForDateFormat(Me.txtIncomingTransferDateFormat.Text)
                End If
            Case "Job Name"
                strText = "Job Name"
            Case "Station Name"
                strText = "Station Name"
        End Select
        nodCurrent = nodCurrent.Nodes.Add(strText, strText, "folder", "folder")
        'the third level
        Select Case Me.txtIncomingTransferThirdFolder.Text
            Case "Date"
                If Me.txtIncomingTransferDateFormat.Text = "" Then
                    strText = "No date format supplied"
                Else
                    strText = Me.GetValueForDateFormat(Me.txtIncomingTransferDateFormat.Text)
                End If
            Case "Job Name"
                strText = "Job Name"
            Case "Station Name"
                strText = "Station Name"
        End Select
        nodCurrent = nodCurrent.Nodes.Add(strText, strText, "folder", "folder")
        ' The fourth level appears only for DataCenter, matching the visibility of the fourth
        ' folder box.
        If Me.m_objGlobalSettings.LicenseType = GlobalSettings.LicenseTypes.DataCenter Then
            Select Case Me.txtIncomingTransferFourthFolder.Text
                Case "Date"
                    If Me.txtIncomingTransferDateFormat.Text = "" Then
                        strText = "No date format supplied"
                    Else
                        strText = Me.GetValueForDateFormat(Me.txtIncomingTransferDateFormat.Text)
                    End If
                Case "Job Name"
                    strText = "Job Name"
                Case "Station Name"
                    strText = "Station Name"
            End Select
            nodCurrent = nodCurrent.Nodes.Add(strText, strText, "folder", "folder")

        End If
        ' Expands the tree so the whole sample path is visible without clicking.
        Me.tvwIncomingTransferExample.ExpandAll()
    End Sub

    ''' <summary>
    ''' The link text names the unit it will switch to. Text containing "MB" converts the four boxes
    ''' to megabytes and changes the link to offer GB; any other text converts to gigabytes and
    ''' offers MB. The four boxes carry the byte counts that PopulateIncomingTransfersTab placed in
    ''' their Tags. This handler is also called directly with Nothing arguments.
    ''' </summary>
    Private Sub lnkIncomingTransferSizeFormat_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkIncomingTransferSizeFormat.LinkClicked
        Try
            If Me.lnkIncomingTransferSizeFormat.Text.ToUpper.Contains("MB") Then
                Me.lnkIncomingTransferSizeFormat.Text = "Switch to GB"
                Me.ConvertTextBoxToMegaBytes(txtIncomingTransferAllocatedSpace)
                Me.ConvertTextBoxToMegaBytes(txtIncomingTransferUsedAllocatedSpace)
                Me.ConvertTextBoxToMegaBytes(txtIncomingTransferUserDiskSpace)
                Me.ConvertTextBoxToMegaBytes(txtIncomingTransferFreeDiskSpace)
            Else
                Me.lnkIncomingTransferSizeFormat.Text = "Switch to MB"
                Me.ConvertTextBoxToGigaBytes(txtIncomingTransferAllocatedSpace)
                Me.ConvertTextBoxToGigaBytes(txtIncomingTransferUsedAllocatedSpace)
                Me.ConvertTextBoxToGigaBytes(txtIncomingTransferUserDiskSpace)
                Me.ConvertTextBoxToGigaBytes(txtIncomingTransferFreeDiskSpace)
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            Me.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Handles two welcome buttons but disables only upbWelcomeIncomingTransfers while the tab
    ''' loads. The Finally block puts back the cursor and the enabled state even when loading fails.
    ''' The activity sub-tab opens when there are incoming transfers; otherwise the status sub-tab
    ''' opens.
    ''' </summary>
    Private Sub upbWelcomeIncomingTransfers_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbWelcomeIncomingTransfers.Click, upbWelcomeIONisReceivingFiles.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            Me.upbWelcomeIncomingTransfers.Enabled = False
            Me.PopulateIncomingTransfersTab()
            Me.tbcIncomingTransfers.Show()
            If m_dtIncomingTransfers.Rows.Count > 0 Then
                Me.tbcIncomingTransfers.SelectedTab = tabIncomingTransfersCurrentActivity
            Else
                Me.tbcIncomingTransfers.SelectedTab = tabIncomingTransfersStatus
            End If

            Me.ShowTab(Me.tabIncomingTransfers, True)

            ' Lets the newly shown tab process pending paint messages before the handler returns.
            Application.DoEvents()

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            Me.DisplayAndHandleException(ex, True)
        Finally
            Me.Cursor = Cursors.Default
            Me.upbWelcomeIncomingTransfers.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' The button is disabled while the modal frmReceiveSetup is open. Only an OK result reloads
    ''' the settings, and Refresh must run before repopulating, otherwise the tab would show the
    ''' cached settings rather than the ones just saved.
    ''' </summary>
    Private Sub btnIncomingTransferChange_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbIncomingTransferChange.Click
        Try
            Me.upbIncomingTransferChange.Enabled = False
            Dim frmSetup As New frmReceiveSetup
            If frmSetup.ShowDialog(Me, Me) = Windows.Forms.DialogResult.OK Then
                Me.m_objGlobalSettings.Refresh()
                Me.PopulateIncomingTransfersTab()
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            Me.DisplayAndHandleException(ex, True)
        Finally
            Me.upbIncomingTransferChange.Enabled = True
        End Try
    End Sub

    Private Sub btnIncomingTransferViewActivity_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbIncomingTransferViewActivity.Click
        Try
            Me.tbcIncomingTransfers.SelectedTab = Me.tabIncomingTransfersCurrentActivity
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            Me.DisplayAndHandleException(ex, True)
        End Try
    End Sub

#End Region

#Region "Offsite Restore"

    ''' <summary>
    ''' The combo is cleared first so that repeated clicks do not duplicate job names. With no jobs,
    ''' a message appears and the restore tab is not opened. The tab is added only if it is absent,
    ''' then selected.
    ''' </summary>
    Private Sub upbWelcomeOffsite_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbWelcomeOffsite.Click
        Try
            Me.cboRestoreVersionJob.Items.Clear()

            Dim objJobs As Job = New Job(Me.m_rmsIONengine)
            objJobs.SetToAll()
            If objJobs.Count = 0 Then
                MessageBox.Show("You do not currently have any backup jobs configured.", "Outta Site", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' Job works as a cursor over its rows: setting CurrentRowPosition moves it to a row,
            ' and Name then reads that row.
            For intIndex As Integer = 0 To objJobs.Count - 1
                objJobs.CurrentRowPosition = intIndex
                Me.cboRestoreVersionJob.Items.Add(objJobs.Name)
            Next
            ' Sorting is switched on after filling, so the list appears alphabetical whatever
            ' order the jobs came in.
            cboRestoreVersionJob.Sorted = True

            If Me.tbcIO.TabPages.Contains(Me.tabRestoreVersion) = False Then Me.tbcIO.TabPages.Add(Me.tabRestoreVersion)
            Application.DoEvents()
            Me.tbcIO.SelectedTab = Me.tabRestoreVersion

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            Me.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Empty combo text clears every detail box and the tree. For a job found by name, a LastRan
    ''' year of 1900 is shown as "Not been run". Backup jobs get an explanatory message and stop
    ''' there; only Transfer jobs load their backed-up file versions into the tree.
    ''' </summary>
    Private Sub cboRestoreVersionJob_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRestoreVersionJob.SelectedIndexChanged
        Try
            Dim objJob As New Job(Me.m_rmsIONengine)
            If Me.cboRestoreVersionJob.Text = "" Then
                Me.ClearOffsiteVersionControls()
                Me.txtVersionRestoreLastRan.Clear()
                Me.txtVersionRestoreFileCount.Clear()
                Me.txtVersionRestoreLocation.Clear()
                Me.uofVersions.Nodes.Clear()
                Exit Sub
            End If

            If objJob.SetByName(Me.cboRestoreVersionJob.Text) = BaseObj.ReturnValue.Success Then
                If objJob.LastRan.Year = 1900 Then
                    Me.txtVersionRestoreLastRan.Text = "Not been run"
                Else
                    Me.txtVersionRestoreLastRan.Text = objJob.LastRan.ToString
                End If
                If objJob.Type = Job.JobTypes.Backup Then
                    MessageBox.Show("Version restore is only available for off-site backups.", "Restore", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                ElseIf objJob.Type = Job.JobTypes.Transfer Then
                    Dim objFileRecordVersions As New TransferFileRecordVersions
                    ' Counts the version records in BackedUp status. "###,##0" shows 12345 as
                    ' "12,345" and 0 as "0". If the query fails, location and count are cleared
                    ' and the tree is not reloaded.
                    If objFileRecordVersions.SetByJobIDAndStatus(objJob.ID, TransferFileRecordVersions.FileRecordStatuses.BackedUp, True) = BaseObj.ReturnValue.Success Then
                        Me.txtVersionRestoreFileCount.Text = objFileRecordVersions.Count.ToString("###,##0")
                        Dim objStation As New StoredStations(IONengine)
                        ' The location is the name of the destination station, or "Unknown" when
                        ' that station ID cannot be found.
                        If objStation.SetByID(objJob.DestinationStationID) = BaseObj.ReturnValue.Success Then
                            Me.txtVersionRestoreLocation.Text = objStation.Name
                        Else
                            Me.txtVersionRestoreLocation.Text = "Unknown"
                        End If
                        ' The job ID is passed to the tree here. PopulateVersionRestoreInfo later
                        ' reads a job ID back from uofVersions.Tag for its per-file query.
                        Me.uofVersions.Load(objFileRecordVersions, objJob.ID)
                    Else
                        Me.txtVersionRestoreLocation.Clear()
                        Me.txtVersionRestoreFileCount.Clear()
                    End If
                End If
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            Me.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Closing offsite restore returns the form to the welcome tab alone.
    ''' </summary>
    Private Sub btnOffsiteClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbOffsiteClose.Click
        Try
            Me.HideAllTabsExceptWelcome()
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            Me.DisplayAndHandleException(ex, True)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Monitored stations open the notification URL built from FunID with Process.Start, which
    ''' hands it to the shell's default handler. Unmonitored stations get an information message
    ''' instead.
    ''' </summary>
    Private Sub lnkMonitoringPhoneMsg_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkMonitoringPhoneMsg.LinkClicked
        Try

            If m_objGlobalSettings.Monitored Then
                Dim URL As String = CreateQualifiedURLNotificationString(m_objGlobalSettings.FunID)
                Process.Start(URL)
            Else
                MessageBox.Show("Only stations that are subscribed to the monitoring service have access to phone notifications.  If you would like more " & _
                                "information on our top-rated monitoring service or would like to evaluate it please send an email to sales@backupvendor.example or contact us " & _
                                "at (555) 010-0100.", "Monitoring", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            Me.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' A job name is required before anything is sent, and focus returns to the combo when it is
    ''' missing. The handler only sends an all-job-stats request for that name to the engine and
    ''' updates no controls itself.
    ''' </summary>
    Private Sub btnRunNowRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbRunNowRefresh.Click
        Try
            If Me.cboRunNowJobName.Text = "" Then
                MessageBox.Show("You must select a job from the dropdown to refresh!", "Freshness", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.cboRunNowJobName.Focus()
                Exit Sub
            End If
            Me.IONengine.SendMessage(MessageTranslator.CreateAllJobStatsRequest(Me.cboRunNowJobName.Text))
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            Me.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Only a leaf node that carries a NodeInfo Tag is treated as a file. A folder, an untagged
    ''' node, Nothing or a failed query clears the four detail boxes. Versions are looked up by the
    ''' job ID in uofVersions.Tag, the node's path and BackedUp status. Zero versions show "Pending
    ''' Backup"; otherwise size, version count and backup date come from the version records.
    ''' </summary>
    Private Sub PopulateVersionRestoreInfo(ByVal nodSelected As Windows.Forms.TreeNode)
        Dim objInfo As UniverseOffsiteFileViewer.NodeInfo
        If nodSelected IsNot Nothing Then
            If nodSelected.Nodes.Count = 0 Then
                If Not nodSelected.Tag Is Nothing Then
                    objInfo = CType(nodSelected.Tag, UniverseOffsiteFileViewer.NodeInfo)
                    Dim objVersions As New TransferFileRecordVersions(IONengine)
                    If objVersions.SetByJobIDSourcePathAndStatus(CInt(Me.uofVersions.Tag), objInfo.strPath, TransferFileRecordVersions.FileRecordStatuses.BackedUp) = BaseObj.ReturnValue.Success Then
                        If objVersions.Count = 0 Then
                            Me.txtVersionRestoreLastBackup.Text = "Never"
                            Me.txtVersionRestoreStatus.Text = "Pending Backup"
                            Me.txtVersionRestoreFileSize.Text = "--"
                            Me.txtVersionRestoreVersions.Text = "0"
                        Else
                            Me.txtVersionRestoreFileSize.Text = Formatter.GetSizeFromByteCount(objVersions.SourceFileSize)
                            Me.txtVersionRestoreVersions.Text = objVersions.Count.ToString
                            Me.txtVersionRestoreStatus.Text = "Backed up"
                            Me.txtVersionRestoreLastBackup.Text = objVersions.BackupDate.ToString
                        End If
                    Else
                        Me.ClearOffsiteVersionControls()
                    End If
                Else
                    Me.ClearOffsiteVersionControls()
                End If
            Else
                Me.ClearOffsiteVersionControls()
            End If
        Else
            Me.ClearOffsiteVersionControls()
        End If
    End Sub

    ''' <summary>
    ''' KeyUp covers keyboard navigation, where SelectedNode has already moved to the new node.
    ''' </summary>
    Private Sub uofVersions_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles uofVersions.KeyUp
        Try
            Me.PopulateVersionRestoreInfo(Me.uofVersions.SelectedNode)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            Me.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Uses e.Node rather than SelectedNode, because during a mouse click SelectedNode may still
    ''' point at the previously selected node.
    ''' </summary>
    Private Sub uofVersions_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles uofVersions.NodeMouseClick
        Try
            Me.PopulateVersionRestoreInfo(e.Node)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            Me.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the four per-file detail boxes only. Job-level fields and the tree are cleared
    ''' separately.
    ''' </summary>
    Private Sub ClearOffsiteVersionControls()
        Me.txtVersionRestoreFileSize.Clear()
        Me.txtVersionRestoreLastBackup.Clear()
        Me.txtVersionRestoreStatus.Clear()
        Me.txtVersionRestoreVersions.Clear()
    End Sub

    ''' <summary>
    ''' The button's Tag holds the toggle state. A non-numeric Tag (as on the first click) or 1
    ''' means expand next and stores 0; 0 means collapse next and stores 1. The clicks therefore run
    ''' expand, collapse, expand, and so on.
    ''' </summary>
    Private Sub btnOffsiteExpandCollapse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnVersionRestoreExpandCollapse.Click
        Try
            If Not IsNumeric(Me.btnVersionRestoreExpandCollapse.Tag) Then
                Me.uofVersions.ExpandAll()
                Me.btnVersionRestoreExpandCollapse.Tag = 0
                Exit Sub
            End If
            If CType(Me.btnVersionRestoreExpandCollapse.Tag, Integer) = 1 Then
                Me.uofVersions.ExpandAll()
                Me.btnVersionRestoreExpandCollapse.Tag = 0
            Else
                Me.uofVersions.CollapseAll()
                Me.btnVersionRestoreExpandCollapse.Tag = 1
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            Me.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub tabSimpleWhereTransfer_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabJobWhereTransfer.Enter
        Try
            ' lvwTransferMyStations.Tag holds the key of the station to reselect. Selection is
            ' restored only when nothing is selected or the selected item's Tag differs from it.
            If lvwTransferMyStations.Tag IsNot Nothing AndAlso (lvwTransferMyStations.SelectedItems.Count = 0 OrElse lvwTransferMyStations.SelectedItems(0).Tag.ToString <> lvwTransferMyStations.Tag.ToString) Then
                ' If the list has no handle yet, the tab is shown and messages are pumped so the
                ' list can be created before an item is selected.
                If Not lvwTransferMyStations.Created Then
                    Me.tabJobWhereTransfer.Show()
                    Application.DoEvents()
                End If

                ' Searches My Stations first, then the data center list, and selects the first
                ' item whose Tag matches. A match exits the handler at once, which also skips the
                ' column resize below.
                For Each lviLoop As ListViewItem In lvwTransferMyStations.Items
                    If lviLoop.Tag.ToString = lvwTransferMyStations.Tag.ToString Then
                        lviLoop.Selected = True
                        Exit Sub
                    End If
                Next

                If lvwTransfersDataCenters.Items.Count > 0 Then
                    If Not lvwTransfersDataCenters.Created Then Application.DoEvents()

                    For Each lviLoop As ListViewItem In lvwTransfersDataCenters.Items
                        If lviLoop.Tag.ToString = lvwTransferMyStations.Tag.ToString Then
                            lviLoop.Selected = True
                            Exit Sub
                        End If
                    Next
                End If
            End If
            ' Columns are sized to the header text. This runs only when no reselection happened,
            ' either because none was needed or because no item matched.
            Me.lvwTransfersDataCenters.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
            Me.lvwTransferMyStations.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
        Catch ex As Exception
            'ignore errors when trying to select the job
            g_objLogger.Log(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Resets all job controls before opening the restore type tab, so no earlier job entry carries
    ''' into the new restore. The Finally block always puts back the cursor and the button.
    ''' </summary>
    Private Sub upbWelcomeRestore_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbWelcomeRestore.Click
        Try
            Me.upbWelcomeRestore.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            ResetAllJobControls()
            Me.tbcIO.TabPages.Add(Me.tabRestoreType)
            Me.tbcIO.SelectTab(Me.tabRestoreType)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            Me.DisplayAndHandleException(ex, True)
        Finally
            Me.Cursor = Cursors.Default
            Me.upbWelcomeRestore.Enabled = True
        End Try
    End Sub

#End Region


End Class
