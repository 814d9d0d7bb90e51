Imports System.IO
Imports System.Diagnostics
Imports System.Collections.Generic

Partial Public Class frmWizardGUI
    Inherits System.Windows.Forms.Form

#Region "Globals"

    ''' <summary>
    ''' Zero, for resetting progress bars and counters.
    ''' </summary>
    Private Const g_intZERO As Integer = 0

    ''' <summary>
    ''' The folder ION is installed in, with a trailing separator: the registry's WorkingPath (the
    ''' key the updater reads) when it is set, else the program's folder. The engine's data layer
    ''' works this out for the database, so its answer is used.
    ''' </summary>
    Friend Shared Function GetCurrentDirectory() As String
        Return BaseObj.GetCurrentDirectory()
    End Function

#End Region

#Region "Engine Communication"

    ''' <summary>
    ''' Sends a request to the engine and waits for the reply of the given type. Returns the reply's
    ''' XML, or "" when none came within the timeout (seconds; 0 takes the Comm Timeout setting).
    ''' </summary>
    Friend Function SendMessageToIONengineAndWaitForReply(ByVal strXML As String, _
                                                          ByVal enmReplyType As MessageTranslator.EventTypes, _
                                                          Optional ByVal intTimeout As Integer = 0) As String
        If intTimeout <= 0 Then intTimeout = m_objEssentialSettings.CommTimeout

        IONengine.SendMessage(strXML)

        Dim objReply As RemoteStation.MessageReply = WaitForReplyFromIONengine(enmReplyType, intTimeout)
        If objReply Is Nothing Then
            g_objLogger.Log("No reply of type " & enmReplyType.ToString & " from ION engine within " & intTimeout.ToString & " seconds", EventLogEntryType.Warning)
            Return ""
        End If

        Return objReply.Message
    End Function

    ''' <summary>
    ''' Opens a connection of its own to the station at strIPAddress:intPort, reports whether it
    ''' connected within the Comm Timeout, and closes it again.
    ''' </summary>
    Friend Function TestConnectionToRemoteStation(ByVal strIPAddress As String, ByVal intPort As Integer, ByVal intStationID As Integer) As Boolean
        Dim objRemoteStation As RemoteStation = LocalStation.CreateRemoteStation(strIPAddress, intPort, _
                                                    m_objGlobalSettings.SendBufferSize, m_objGlobalSettings.ReceiveBufferSize)

        Dim blnConnected As Boolean = False
        Try
            blnConnected = ConnectToRemoteStation(objRemoteStation)
            g_objLogger.Log("Connection test to station " & intStationID.ToString & " (" & strIPAddress & ":" & intPort.ToString & ") - " & _
                            If(blnConnected, "connected", "failed"), EventLogEntryType.Information)
        Finally
            If objRemoteStation.Connected Then objRemoteStation.Disconnect()
        End Try

        Return blnConnected
    End Function

    ''' <summary>
    ''' Asks this station's engine to register the station with the central server under the given
    ''' customer ID and name, and returns the server's reply. The engine fills in the hardware
    ''' details itself. An empty reply (blnSuccess False, no message) comes back when nothing arrived
    ''' in time.
    ''' </summary>
    Private Function AttemptToRegisterStationWithUniversePoint(ByVal strFunID As String, ByVal strStationName As String) As MessageTranslator.RegisterStationReply
        Dim stcStationInfo As New MessageTranslator.StationInfo
        With stcStationInfo
            .FunID = strFunID
            .UserGivenName = strStationName
            .ComputerName = Environment.MachineName
            .Version = My.Application.Info.Version.ToString
            .LocalIP = LocalStation.GetLocalIPAddress
        End With

        Dim strXML As String = MessageTranslator.CreateRegisterStationRequest(strFunID, strStationName, LocalStation.GetLocalIPAddress, stcStationInfo)
        Dim strReply As String = SendMessageToIONengineAndWaitForReply(strXML, MessageTranslator.EventTypes.RegistrationReply)

        If strReply = "" Then Return New MessageTranslator.RegisterStationReply
        Return MessageTranslator.GetRegisterStationReply(strReply)
    End Function

    ''' <summary>
    ''' Tells the central server, through the engine, this station's receive settings and how much
    ''' of the allocated space is still free.
    ''' </summary>
    Friend Sub SendSettingsUpdatedToUniversePoint(ByVal blnReceiveEnabled As Boolean, _
                                                  ByVal strReceivePath As String, _
                                                  ByVal strNamingConvention As String, _
                                                  ByVal intPurgeRule As Integer, _
                                                  ByVal intPurgeValue As Integer, _
                                                  ByVal intAllocatedMB As Integer, _
                                                  ByVal intFreeMB As Integer)
        Dim strMessage As String = MessageTranslator.CreateStationSettingsUpdate(blnReceiveEnabled, strReceivePath, strNamingConvention, _
                                                                                intPurgeRule, intPurgeValue, intAllocatedMB, intFreeMB)
        IONengine.SendMessage(strMessage)
        g_objLogger.Log("Station settings update sent to server", EventLogEntryType.Information)
    End Sub

    ''' <summary>
    ''' The customer's notification settings page on the vendor's web site.
    ''' </summary>
    Private Function CreateQualifiedURLNotificationString(ByVal strFunID As String) As String
        Return "http://www.backupvendor.example/notifications.aspx?cid=" & Uri.EscapeDataString(strFunID)
    End Function

#End Region

#Region "Stations"

    ''' <summary>
    ''' Fills a list with this customer's stations (every stored station that is not a data
    ''' center), in the columns of lvwTransferMyStations. Item Tag and Name are the station ID.
    ''' With blnHideTabIfEmpty an empty list's tab page is taken out of its tab control (and put
    ''' back when stations appear).
    ''' </summary>
    Friend Sub UpdateListViewWithMyStations(ByVal lvw As ListView, ByVal blnHideTabIfEmpty As Boolean)
        UpdateListViewWithStoredStations(lvw, False, blnHideTabIfEmpty)
    End Sub

    ''' <summary>
    ''' Fills a list with the data centers among the stored stations, in the columns of
    ''' lvwTransfersDataCenters (company, name, IP, port). Item Tag and Name are the station ID.
    ''' </summary>
    Friend Sub UpdateListViewWithDataCenters(ByVal lvw As ListView, ByVal blnHideTabIfEmpty As Boolean)
        UpdateListViewWithStoredStations(lvw, True, blnHideTabIfEmpty)
    End Sub

    ''' <summary>
    ''' Tab pages taken out by UpdateListViewWithStoredStations, with the tab control they came
    ''' from.
    ''' </summary>
    Private m_dicHiddenStationTabs As New Dictionary(Of TabPage, TabControl)

    Private Sub UpdateListViewWithStoredStations(ByVal lvw As ListView, ByVal blnDataCenters As Boolean, ByVal blnHideTabIfEmpty As Boolean)
        Try
            lvw.BeginUpdate()
            lvw.Items.Clear()

            Dim objStations As New StoredStations(m_rmsIONengine)
            objStations.SetToAll()
            Dim lviItem As ListViewItem
            ' Data centers are told apart by their license type, as on the Stations tab.
            For intCounter As Integer = 0 To objStations.Count - 1
                objStations.CurrentRowPosition = intCounter
                If (objStations.LicenseType.ToLower = "data center") <> blnDataCenters Then Continue For

                If blnDataCenters Then
                    lviItem = lvw.Items.Add(objStations.CompanyName)
                    lviItem.SubItems.Add(objStations.Name)
                    lviItem.SubItems.Add(objStations.ExternalIP)
                    lviItem.SubItems.Add(objStations.Port.ToString)
                Else
                    lviItem = lvw.Items.Add(objStations.Name)
                    lviItem.SubItems.Add(objStations.ExternalIP)
                    lviItem.SubItems.Add(objStations.Port.ToString)
                    lviItem.SubItems.Add(objStations.LocalIP.Trim)
                    lviItem.SubItems.Add(objStations.LicenseType)
                    lviItem.SubItems.Add(objStations.Monitored.ToString)
                    lviItem.SubItems.Add(objStations.ReceiveEnabled.ToString)
                    lviItem.SubItems.Add(Formatter.GetSizeFromByteCount(CLng(objStations.FreeSpace) * 1024 * 1024))
                    lviItem.SubItems.Add(objStations.AlternateIPAddress)
                End If
                lviItem.Name = objStations.ID.ToString
                lviItem.Tag = objStations.ID
            Next

            lvw.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
        Finally
            lvw.EndUpdate()
        End Try

        If blnHideTabIfEmpty Then
            Dim tabPage As TabPage = TryCast(lvw.Parent, TabPage)
            If tabPage IsNot Nothing Then
                If lvw.Items.Count = 0 Then
                    Dim tbc As TabControl = TryCast(tabPage.Parent, TabControl)
                    If tbc IsNot Nothing Then
                        m_dicHiddenStationTabs(tabPage) = tbc
                        tbc.TabPages.Remove(tabPage)
                    End If
                ElseIf m_dicHiddenStationTabs.ContainsKey(tabPage) Then
                    m_dicHiddenStationTabs(tabPage).TabPages.Insert(0, tabPage)
                    m_dicHiddenStationTabs.Remove(tabPage)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The engine has rebuilt its list of stations from the server's reply; the lists that show
    ''' stored stations are filled again.
    ''' </summary>
    Private Sub HandleRemoteStationReply(ByVal strXML As String)
        If tbcIO.TabPages.Contains(tabStations) Then
            PopulateStationsListviewsWithStoredStations()
        End If
        If tbcIO.TabPages.Contains(tabJobWhereTransfer) Then
            UpdateListViewWithMyStations(lvwTransferMyStations, False)
            UpdateListViewWithDataCenters(lvwTransfersDataCenters, True)
        End If
    End Sub

#End Region

#Region "Transfers Sent From This Client"

    Private Sub HandleTransferInitiationReply(ByVal strXML As String, ByVal objAcceptingStation As RemoteStation)
        Dim stcTIR As MessageTranslator.TransferInitiationReply = MessageTranslator.GetTransferInitiationReply(strXML)

        If stcTIR.blnAccepted Then
            g_objLogger.Log("Transfer accepted by remote station. Operation ID = " & stcTIR.intOperationID, EventLogEntryType.Information)
        Else
            g_objLogger.Log("Transfer denied by remote station. Operation ID = " & stcTIR.intOperationID & " - Station ID = " & objAcceptingStation.StationID & " - reason = " & stcTIR.strMsg, EventLogEntryType.Warning)
            ShowBalloonTip(5000, "Transfer Denied", "The remote station denied the transfer. " & stcTIR.strMsg, ToolTipIcon.Warning)
        End If
    End Sub

    Private Sub HandleTransferCompletionMessage(ByVal strXML As String, ByVal intStationID As Integer)
        Dim stcTC As MessageTranslator.TransferCompletion = MessageTranslator.GetTransferCompletion(strXML)
        g_objLogger.Log("Transfer completed. Operation ID = " & stcTC.intBackupRecordID & " - Station ID = " & intStationID, EventLogEntryType.Information)
        ShowBalloonTip(5000, "Transfer Completed", "ION has completed a transfer.", ToolTipIcon.Info)
    End Sub

    Private Sub HandleTransferStoppedByRemoteStationUser(ByVal strXML As String, ByVal intStationID As Integer)
        Dim stcTSBU As MessageTranslator.TransferStoppedByUserNotification = MessageTranslator.GetTransferStoppedByUserNotification(strXML)
        g_objLogger.Log("Transfer stopped by remote station user. Operation ID = " & stcTSBU.intBackupRecordID & " - Station ID = " & intStationID, EventLogEntryType.Warning)
        ShowBalloonTip(5000, "Transfer Stopped", "The transfer was stopped by the user of the receiving station.", ToolTipIcon.Warning)
    End Sub

    Private Sub HandleTransferStoppedByRemoteStationError(ByVal strXML As String, ByVal intStationID As Integer)
        Dim stcTSBE As MessageTranslator.TransferStoppedByErrorNotification = MessageTranslator.GetTransferStoppedByErrorNotification(strXML)
        g_objLogger.Log("Transfer stopped by remote station error. Operation ID = " & stcTSBE.intBackupRecordID & " - Station ID = " & intStationID & _
                        " - Error message = " & stcTSBE.strError, EventLogEntryType.Error)
        ShowBalloonTip(5000, "Transfer Stopped", "The transfer was stopped by an error on the receiving station. " & stcTSBE.strError, ToolTipIcon.Error)
    End Sub

#End Region

#Region "Updates"

    ''' <summary>
    ''' Downloaded versions wait in the Updates folder of the install folder as "[version].zip"
    ''' ("[version].zip.part" while downloading).
    ''' </summary>
    Private Shared Function GetUpdateDirectory() As String
        Return GetCurrentDirectory() & "Updates" & Path.DirectorySeparatorChar
    End Function

    ''' <summary>
    ''' The highest version waiting in the Updates folder, or this program's own version when none
    ''' is there.
    ''' </summary>
    Private Function GetLatestVersionDownloaded() As String
        Dim strLatestVersion As String = ""
        Dim strUpdateDirectory As String = GetUpdateDirectory()

        If Directory.Exists(strUpdateDirectory) Then
            For Each strFile As String In Directory.GetFiles(strUpdateDirectory, "*.zip")
                Dim strVersion As String = Path.GetFileNameWithoutExtension(strFile).Replace("[", "").Replace("]", "")
                Dim vrsFile As Version = Nothing
                ' Files whose names are not versions are not updates.
                If Not Version.TryParse(strVersion, vrsFile) Then Continue For
                If strLatestVersion = "" OrElse vrsFile.CompareTo(New Version(strLatestVersion)) > 0 Then
                    strLatestVersion = vrsFile.ToString
                End If
            Next
        End If

        If strLatestVersion = "" Then strLatestVersion = My.Application.Info.Version.ToString
        Return strLatestVersion
    End Function

    ''' <summary>
    ''' True when a version newer than this program has been downloaded and waits to be applied.
    ''' </summary>
    Private Function IsUpdateAvailable() As Boolean
        Return New Version(GetLatestVersionDownloaded()).CompareTo(My.Application.Info.Version) > 0
    End Function

    ''' <summary>
    ''' Asks the central server, through the engine, whether a version newer than the one downloaded
    ''' here exists. Throws "Reply not received from ION engine" when no reply came in time.
    ''' </summary>
    Private Function IsUpdateAvailableFromMainServer(ByRef strNewVersion As String) As Boolean
        Dim strReply As String = SendMessageToIONengineAndWaitForReply(MessageTranslator.CreateVersionAvailableRequest(GetLatestVersionDownloaded()), _
                                                                       MessageTranslator.EventTypes.VersionAvailableReply)
        If strReply = "" Then Throw New Exception("Reply not received from ION engine")

        Dim objReply As MessageTranslator.VersionAvailableReply = MessageTranslator.GetVersionAvailableReply(strReply)
        If objReply.blnUpdateAvailable Then strNewVersion = objReply.strVersion
        Return objReply.blnUpdateAvailable
    End Function

    ''' <summary>
    ''' Starts ION_Updater.exe from this program's folder with this process's ID, so the updater
    ''' waits for the client to end, and closes the client.
    ''' </summary>
    Private Sub ApplyNewVersion()
        g_objLogger.Log("Applying new version...", EventLogEntryType.Information)

        Dim strUpdaterPath As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location.ToString)
        strUpdaterPath = Formatter.AppendDirectorySeparatorIfNecessary(strUpdaterPath) & "ION_Updater.exe"

        If Not File.Exists(strUpdaterPath) Then
            g_objLogger.Log("Cannot find updater! [" & strUpdaterPath & "]", EventLogEntryType.Error)
            MessageBox.Show("The update cannot be applied because the updater (ION_Updater.exe) was not found.", "Update", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Process.Start(strUpdaterPath, Process.GetCurrentProcess.Id.ToString)

        m_blnShutDownForUpdate = True
        Me.Close()
        ' The updater waits for this process to end. Under Mono a DoEvents run after the close (a
        ' button's mouse-up, a timer) can take the closed window's quit message, so the client's
        ' own run (this window its main form) ends here.
        If Me.IsDisposed AndAlso My.Application.ApplicationContext.MainForm Is Me Then End
    End Sub

#End Region

#Region "Small Helpers"

    Friend Sub ShowHelpMessage(ByVal strTitle As String, ByVal strMessage As String)
        Call New frmHelpMessage().ShowDialog(Me, strTitle, strMessage)
    End Sub

    ''' <summary>
    ''' Closes the progress/message form if one is open.
    ''' </summary>
    Private Sub CloseMessageForm()
        If m_objMessagerForm IsNot Nothing Then
            If Not m_objMessagerForm.IsDisposed Then m_objMessagerForm.Close()
            m_objMessagerForm = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Sets a progress bar, holding the value inside Minimum..Maximum.
    ''' </summary>
    Private Sub SetProgressBarValue(ByVal pbr As ProgressBar, ByVal intValue As Integer)
        If intValue < pbr.Minimum Then intValue = pbr.Minimum
        If intValue > pbr.Maximum Then intValue = pbr.Maximum
        pbr.Value = intValue
    End Sub

    ''' <summary>
    ''' Shows a byte count in a text box, keeping the count in its Tag. Unless blnOverwrite, the
    ''' bytes are added to the count already in the Tag (a running total). The count shows as a size
    ''' ("1.50 MB"), or with blnShowAsNumber as a plain number of bytes ("1,572,864").
    ''' </summary>
    Friend Shared Sub UpdateTextBoxWithByteValue(ByVal txt As TextBox, ByVal lngBytes As Long, ByVal blnShowAsNumber As Boolean, ByVal blnOverwrite As Boolean)
        Dim lngTotal As Long = lngBytes
        If Not blnOverwrite AndAlso IsNumeric(txt.Tag) Then lngTotal += CLng(txt.Tag)
        txt.Tag = lngTotal

        If blnShowAsNumber Then
            txt.Text = Format(lngTotal, "###,###,###,##0")
        Else
            txt.Text = Formatter.GetSizeFromByteCount(lngTotal)
        End If
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Shows the byte count kept in the box's Tag in megabytes ("1,536.00 MB"). A Tag that is not a
    ''' number counts as 0.
    ''' </summary>
    Friend Shared Sub ConvertTextBoxToMegaBytes(ByVal txt As TextBox)
        txt.Text = Formatter.ConvertBytesToMegaBytes(GetByteCountFromTag(txt))
    End Sub

    ''' <summary>
    ''' Shows the byte count kept in the box's Tag in gigabytes ("1.50 GB").
    ''' </summary>
    Friend Shared Sub ConvertTextBoxToGigaBytes(ByVal txt As TextBox)
        txt.Text = Formatter.ConvertBytesToGigabytes(GetByteCountFromTag(txt))
    End Sub

    Private Shared Function GetByteCountFromTag(ByVal txt As TextBox) As Double
        If IsNumeric(txt.Tag) Then Return CDbl(txt.Tag)
        Return 0
    End Function

    ''' <summary>
    ''' The English ordinal suffix of a number: 1 "st", 2 "nd", 3 "rd", 11-13 "th", 21 "st".
    ''' </summary>
    Friend Shared Function GetNumberSuffix(ByVal intNumber As Integer) As String
        Dim intLastTwo As Integer = Math.Abs(intNumber) Mod 100
        If intLastTwo >= 11 AndAlso intLastTwo <= 13 Then Return "th"
        Select Case intLastTwo Mod 10
            Case 1 : Return "st"
            Case 2 : Return "nd"
            Case 3 : Return "rd"
            Case Else : Return "th"
        End Select
    End Function

#End Region

End Class
