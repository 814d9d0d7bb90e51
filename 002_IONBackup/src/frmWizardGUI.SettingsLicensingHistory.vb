Imports System.ServiceProcess
Imports System.Collections.Generic

Partial Public Class frmWizardGUI
    Inherits System.Windows.Forms.Form

#Region "Settings Tab"

    ''' <summary>
    ''' Fills the Settings tab: the general options (partly kept per user in the registry), the
    ''' global exclude rules, the stations allowed remote access and the prompt for it, the bandwidth
    ''' limits and the advanced buffers and timeouts. With blnRefresh the settings are read again
    ''' first.
    ''' </summary>
    Private Sub PopulateSettings(ByVal objGS As GlobalSettings, ByVal blnRefresh As Boolean)
        If blnRefresh Then objGS.Refresh()

        'General
        If GetMinimizeButtonActionFromRegistry() = MinimizeButtonActions.Normal Then
            cboSettingsMinimizeButtonAction.SelectedIndex = MinimizeButtonActions.Normal
        Else
            cboSettingsMinimizeButtonAction.SelectedIndex = MinimizeButtonActions.ToSystemTray
        End If
        chkSettingsMessageIONMinimized.Checked = GetShowMinimizeMessageValueFromRegistry()
        chkSettingsShowIconInSystemTray.Checked = objGS.ShowIconInTray
        chkSettingsShowHiddenFiles.Checked = objGS.ShowHiddenFiles
        chkSettingsRemoteAccessShow.Checked = objGS.ShowRemoteDropDown
        AdjustStartupOptionByServiceState()

        'Global exclude rules
        PopulateGlobalExcludeRulesListView()

        'Remote access
        PopulateRemoteAccessListView()
        chkSettingsRemoteAccessPrompt.Checked = objGS.RemoteAccessPrompt
        SetNumericUpDownValue(nudSettingsRemoteAccessPromptSeconds, objGS.RemoteAccessPromptTimeout)
        If objGS.RemoteAccessPromptTimeoutAction = GlobalSettings.RemoteAccessTimeoutOptions.AllowAccess Then
            cboSettingsRemoteAccessAction.Text = "Allow Access"
        Else
            cboSettingsRemoteAccessAction.Text = "Deny Access"
        End If

        'Bandwidth
        PopulateBandwidthTab()

        'Advanced
        SetNumericUpDownValue(nudSettingsReceiveBufferSize, objGS.ReceiveBufferSize)
        SetNumericUpDownValue(nudSettingsSendBufferSize, objGS.SendBufferSize)
        SetNumericUpDownValue(nudSettingsChunkSize, objGS.ChunkSize)
        SetNumericUpDownValue(nudSettingsFileCopyBuffer, objGS.FileCopyBuffer)
        SetNumericUpDownValue(nudSettingsCommTimeout, m_objEssentialSettings.CommTimeout)
        SetNumericUpDownValue(nudSettingsDBTimeout, m_objEssentialSettings.DbTimeout)
    End Sub

    ''' <summary>
    ''' Writes the Settings tab back: the per-user options to the registry, the station options to
    ''' the global settings (whose Save tells the engine), the global exclude rules when the list was
    ''' changed (its Tag is 1), the stations allowed remote access, and the timeouts to the essential
    ''' settings.
    ''' </summary>
    Private Sub SaveSettings()
        'General (this user)
        If cboSettingsMinimizeButtonAction.SelectedIndex = MinimizeButtonActions.Normal Then
            SetMinimizeButtonActionInRegistry(MinimizeButtonActions.Normal)
        Else
            SetMinimizeButtonActionInRegistry(MinimizeButtonActions.ToSystemTray)
        End If
        SetShowMinimizeMessageValueInRegistry(chkSettingsMessageIONMinimized.Checked)

        ' Start options: the service's start type when ION runs as a service, else the Run entry.
        If IsIONinstalledAsAService() Then
            If optSettingStartOptionsRunAsService.Checked Then
                SetServiceStartupType(ServiceStartMode.Automatic)
            Else
                SetServiceStartupType(ServiceStartMode.Manual)
            End If
        End If
        SetIONStartupInRegistry(optSettingStartOptionsAfterLogin.Checked)

        With m_objGlobalSettings
            .ShowIconInTray = chkSettingsShowIconInSystemTray.Checked
            .ShowHiddenFiles = chkSettingsShowHiddenFiles.Checked
            .ShowRemoteDropDown = chkSettingsRemoteAccessShow.Checked

            .RemoteAccessPrompt = chkSettingsRemoteAccessPrompt.Checked
            .RemoteAccessPromptTimeout = CInt(nudSettingsRemoteAccessPromptSeconds.Value)
            If cboSettingsRemoteAccessAction.Text = "Allow Access" Then
                .RemoteAccessPromptTimeoutAction = GlobalSettings.RemoteAccessTimeoutOptions.AllowAccess
            Else
                .RemoteAccessPromptTimeoutAction = GlobalSettings.RemoteAccessTimeoutOptions.DenyAccess
            End If

            ' A limit of 0 turns throttling off (the engine reads ThrottleValue <= 0 as off).
            If chkGSThrottlingEnabled.Checked Then
                .ThrottleValue = CInt(nudGSThrottleSendLimit.Value)
            Else
                .ThrottleValue = 0
            End If
            .ThrottleScheduled = chkGSThrottlingEnabled.Checked AndAlso optGSThrottleSchedule.Checked
            .ThrottleStart = dtpGSThrottleStart.Value
            .ThrottleEnd = dtpGSThrottleEnd.Value
            .ThrottleDays = GetThrottleDaysString(chkGSBandwidthMonday.Checked, chkGSBandwidthTuesday.Checked, chkGSBandwidthWednesday.Checked, _
                                                  chkGSBandwidthThursday.Checked, chkGSBandwidthFriday.Checked, chkGSBandwidthSaturday.Checked, _
                                                  chkGSBandwidthSunday.Checked)

            .ReceiveBufferSize = CInt(nudSettingsReceiveBufferSize.Value)
            .SendBufferSize = CInt(nudSettingsSendBufferSize.Value)
            .ChunkSize = CInt(nudSettingsChunkSize.Value)
            .FileCopyBuffer = CInt(nudSettingsFileCopyBuffer.Value)

            .Save()
        End With

        If IsNumeric(lvwGlobalExcludeRules.Tag) AndAlso CInt(lvwGlobalExcludeRules.Tag) = 1 Then
            SaveGlobalExcludeRules()
        End If

        SaveRemoteAccessListView()

        m_objEssentialSettings.CommTimeout = CInt(nudSettingsCommTimeout.Value)
        m_objEssentialSettings.DbTimeout = CInt(nudSettingsDBTimeout.Value)
        m_objEssentialSettings.SaveSettings()
    End Sub

    ''' <summary>
    ''' Fills the bandwidth part of the Settings tab from the global settings.
    ''' </summary>
    Private Sub PopulateBandwidthTab()
        With m_objGlobalSettings
            Dim blnThrottling As Boolean = .ThrottleValue > 0
            If blnThrottling Then SetNumericUpDownValue(nudGSThrottleSendLimit, .ThrottleValue)

            If .ThrottleScheduled Then
                optGSThrottleSchedule.Checked = True
            Else
                optGSThrottleNoSchedule.Checked = True
            End If

            If .ThrottleStart.Year > 1900 Then dtpGSThrottleStart.Value = .ThrottleStart
            If .ThrottleEnd.Year > 1900 Then dtpGSThrottleEnd.Value = .ThrottleEnd

            Dim strDays As String = .ThrottleDays.ToLower
            chkGSBandwidthMonday.Checked = strDays.Contains("m")
            chkGSBandwidthTuesday.Checked = strDays.Contains("tu")
            chkGSBandwidthWednesday.Checked = strDays.Contains("w")
            chkGSBandwidthThursday.Checked = strDays.Contains("th")
            chkGSBandwidthFriday.Checked = strDays.Contains("f")
            chkGSBandwidthSaturday.Checked = strDays.Contains("sa")
            chkGSBandwidthSunday.Checked = strDays.Contains("su")

            ' Checking the box enables the controls below it (its CheckedChanged handler). It is
            ' set last, after the schedule choice, and its handler is run even when the value does
            ' not change.
            chkGSThrottlingEnabled.Checked = blnThrottling
            chkGSThrottlingEnabled_CheckedChanged(chkGSThrottlingEnabled, EventArgs.Empty)
            If blnThrottling Then optGSThrottleSchedule_CheckedChanged(optGSThrottleSchedule, EventArgs.Empty)
        End With
    End Sub

    ''' <summary>
    ''' The throttle days as the engine reads them: "m,tu,w,th,f,sa,su" for the days chosen.
    ''' </summary>
    Friend Shared Function GetThrottleDaysString(ByVal blnMonday As Boolean, ByVal blnTuesday As Boolean, ByVal blnWednesday As Boolean, _
                                                 ByVal blnThursday As Boolean, ByVal blnFriday As Boolean, ByVal blnSaturday As Boolean, _
                                                 ByVal blnSunday As Boolean) As String
        Dim lstDays As New List(Of String)
        If blnMonday Then lstDays.Add("m")
        If blnTuesday Then lstDays.Add("tu")
        If blnWednesday Then lstDays.Add("w")
        If blnThursday Then lstDays.Add("th")
        If blnFriday Then lstDays.Add("f")
        If blnSaturday Then lstDays.Add("sa")
        If blnSunday Then lstDays.Add("su")
        Return String.Join(",", lstDays.ToArray)
    End Function

    Private Sub SetNumericUpDownValue(ByVal nud As NumericUpDown, ByVal decValue As Decimal)
        If decValue < nud.Minimum Then decValue = nud.Minimum
        If decValue > nud.Maximum Then decValue = nud.Maximum
        nud.Value = decValue
    End Sub

    ''' <summary>
    ''' Rows show the rule, its value and description; each row's Tag is the rule's ID. The list's
    ''' Tag is cleared: nothing has been changed yet.
    ''' </summary>
    Private Sub PopulateGlobalExcludeRulesListView()
        lvwGlobalExcludeRules.BeginUpdate()
        Try
            lvwGlobalExcludeRules.Items.Clear()

            Dim objRules As New GlobalExcludeRules(m_rmsIONengine)
            If objRules.SetToAll() = BaseObj.ReturnValue.Success Then
                For intIndex As Integer = 0 To objRules.Count - 1
                    objRules.CurrentRowPosition = intIndex
                    Dim lviRule As ListViewItem = lvwGlobalExcludeRules.Items.Add(GetGlobalExcludeRuleText(objRules.Rule))
                    lviRule.SubItems.Add(objRules.Value)
                    lviRule.SubItems.Add(objRules.Description)
                    lviRule.Tag = objRules.ID
                Next
            End If

            lvwGlobalExcludeRules.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
        Finally
            lvwGlobalExcludeRules.EndUpdate()
        End Try
        lvwGlobalExcludeRules.Tag = 0
    End Sub

    ''' <summary>
    ''' The display text of a rule, as the add and edit handlers write it.
    ''' </summary>
    Private Shared Function GetGlobalExcludeRuleText(ByVal enmRule As GlobalExcludeRules.FilterRules) As String
        Select Case enmRule
            Case GlobalExcludeRules.FilterRules.Contains : Return "File path contains"
            Case GlobalExcludeRules.FilterRules.DoesntContain : Return "File path doesn't contain"
            Case GlobalExcludeRules.FilterRules.EndsWith : Return "File path ends with"
            Case GlobalExcludeRules.FilterRules.StartsWith : Return "File path starts with"
            Case Else : Return "File path is"
        End Select
    End Function

    ''' <summary>
    ''' Reads a display text back into a rule ("doesn't contain" is tested before "contains").
    ''' </summary>
    Friend Shared Function GetGlobalExcludeRuleFromText(ByVal strText As String) As GlobalExcludeRules.FilterRules
        strText = strText.ToLower
        If strText.Contains("doesn't contain") Then Return GlobalExcludeRules.FilterRules.DoesntContain
        If strText.Contains("contains") Then Return GlobalExcludeRules.FilterRules.Contains
        If strText.Contains("starts with") Then Return GlobalExcludeRules.FilterRules.StartsWith
        If strText.Contains("ends with") Then Return GlobalExcludeRules.FilterRules.EndsWith
        Return GlobalExcludeRules.FilterRules.[Equals]
    End Function

    ''' <summary>
    ''' Replaces the stored global exclude rules with the rows of the list.
    ''' </summary>
    Private Sub SaveGlobalExcludeRules()
        Dim objRules As New GlobalExcludeRules(m_rmsIONengine)
        If objRules.SetToAll() = BaseObj.ReturnValue.Success Then
            For intIndex As Integer = objRules.Count - 1 To 0 Step -1
                objRules.CurrentRowPosition = intIndex
                objRules.Delete()
            Next
        End If

        If lvwGlobalExcludeRules.Items.Count > 0 Then
            Dim objNewRules As New GlobalExcludeRules(m_rmsIONengine)
            For Each lviRule As ListViewItem In lvwGlobalExcludeRules.Items
                objNewRules.Add()
                objNewRules.Rule = GetGlobalExcludeRuleFromText(lviRule.Text)
                objNewRules.Value = lviRule.SubItems(1).Text
                If lviRule.SubItems.Count > 2 Then
                    objNewRules.Description = lviRule.SubItems(2).Text
                Else
                    objNewRules.Description = ""
                End If
            Next
            objNewRules.Save()
        End If

        ' The rows now have new IDs, so the list is read again.
        PopulateGlobalExcludeRulesListView()
    End Sub

    ''' <summary>
    ''' One row per stored station (name, IP address), checked when the station may take control of
    ''' this one; the Tag is the station ID.
    ''' </summary>
    Private Sub PopulateRemoteAccessListView()
        lvwSettingsRemoteAccess.BeginUpdate()
        Try
            lvwSettingsRemoteAccess.Items.Clear()

            Dim objStations As New StoredStations(m_rmsIONengine)
            objStations.SetToAll()
            For intIndex As Integer = 0 To objStations.Count - 1
                objStations.CurrentRowPosition = intIndex
                Dim lviStation As ListViewItem = lvwSettingsRemoteAccess.Items.Add(objStations.Name)
                lviStation.SubItems.Add(objStations.ExternalIP)
                lviStation.Tag = objStations.ID
                lviStation.Checked = objStations.AllowRemoteAccess
            Next

            lvwSettingsRemoteAccess.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
        Finally
            lvwSettingsRemoteAccess.EndUpdate()
        End Try
    End Sub

    Private Sub SaveRemoteAccessListView()
        Dim objStations As New StoredStations(m_rmsIONengine)
        objStations.SetToAll()
        Dim blnChanged As Boolean = False

        For intIndex As Integer = 0 To objStations.Count - 1
            objStations.CurrentRowPosition = intIndex
            For Each lviStation As ListViewItem In lvwSettingsRemoteAccess.Items
                If IsNumeric(lviStation.Tag) AndAlso CInt(lviStation.Tag) = objStations.ID Then
                    If objStations.AllowRemoteAccess <> lviStation.Checked Then
                        objStations.AllowRemoteAccess = lviStation.Checked
                        blnChanged = True
                    End If
                    Exit For
                End If
            Next
        Next

        If blnChanged Then objStations.Save()
    End Sub

#End Region

#Region "Licensing Tab"

    ''' <summary>
    ''' Shows the station's registration and license on the Licensing tab.
    ''' </summary>
    Private Sub PopulateLicensingAndRegTab(ByVal objGS As GlobalSettings)
        txtRegistrationCustomerID.Text = objGS.FunID

        Select Case objGS.RegistrationState
            Case GlobalSettings.RegistrationStates.Registered
                txtRegistrationStatus.Text = "Registered"
            Case GlobalSettings.RegistrationStates.DisconnectHold
                txtRegistrationStatus.Text = "Registered (disconnected, on hold)"
            Case GlobalSettings.RegistrationStates.DisconnectPending
                txtRegistrationStatus.Text = "Registered (disconnect pending)"
            Case Else
                txtRegistrationStatus.Text = "Not registered"
        End Select

        UpdateStationIDTextBox()

        Select Case objGS.LicenseType
            Case GlobalSettings.LicenseTypes.Evaluation : txtLicenseType.Text = "Evaluation"
            Case GlobalSettings.LicenseTypes.RegisteredWorkstation : txtLicenseType.Text = "Registered Workstation"
            Case GlobalSettings.LicenseTypes.Reseller : txtLicenseType.Text = "Reseller"
            Case GlobalSettings.LicenseTypes.RegisteredServer : txtLicenseType.Text = "Registered Server"
            Case GlobalSettings.LicenseTypes.DataCenter : txtLicenseType.Text = "Data Center"
            Case Else : txtLicenseType.Text = "None"
        End Select

        If objGS.LicenseExpires Then
            txtLicenseExpiration.Text = objGS.ExpirationDate.ToShortDateString
        Else
            txtLicenseExpiration.Text = "Doesn't Expire"
        End If

        txtLicensingCanSend.Text = YesNo(objGS.CanSend)
        txtLicensingCanReceive.Text = YesNo(objGS.CanReceive)
        txtMonitored.Text = YesNo(objGS.Monitored)
        txtLicensingSQLServer.Text = YesNo(objGS.AllowSQLServer)
        txtLicensingExchange.Text = YesNo(objGS.AllowExchange)

        AdjustLicenseState()
    End Sub

    Private Shared Function YesNo(ByVal blnValue As Boolean) As String
        If blnValue Then Return "Yes"
        Return "No"
    End Function

#End Region

#Region "History Tab"

    Private Sub PopulateHistoryWithBackupRecords()
        Dim objRecords As New BackupRecords(m_rmsIONengine)
        BindHistoryGrid(objRecords.GetAllJobOperationsForDisplay(), "ID", "Job ID")
    End Sub

    Private Sub PopulateHistoryWithReceiveRecords()
        Dim objRecords As New ReceiveRecords(m_rmsIONengine)
        BindHistoryGrid(objRecords.GetAllReceiveOperationsForDisplay(), "ID", "Backup Record ID")
    End Sub

    Private Sub PopulateHistoryWithRestoreRecords()
        Dim objRecords As New RestoreRecords(m_rmsIONengine)
        BindHistoryGrid(objRecords.GetAllRestoreRecordsForDisplay(), "ID")
    End Sub

    ''' <summary>
    ''' Shows a history view in the grid. The ID columns stay in the grid (the delete and view
    ''' actions read them) but are hidden.
    ''' </summary>
    Private Sub BindHistoryGrid(ByVal dvwHistory As DataView, ByVal ParamArray strHiddenColumns() As String)
        dgvJobHistory.DataSource = dvwHistory
        For Each strColumn As String In strHiddenColumns
            If dgvJobHistory.Columns.Contains(strColumn) Then dgvJobHistory.Columns(strColumn).Visible = False
        Next
        Application.DoEvents()
        dgvJobHistory.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
    End Sub

#End Region

End Class
