' Finds a prepared removable drive, connects to the local engine service and to remote stations,
' and handles exceptions shown to the user. It also loads the form's startup, licence,
' registration and combo-box state. Every connection helper builds a RemoteStation through
' LocalStation, calls Connect, then polls Connected while pumping the message loop until
' m_objEssentialSettings.CommTimeout seconds pass; callers must check Connected afterwards. The
' methods share IONengine, m_objGlobalSettings and m_objEssentialSettings. m_objGlobalSettings
' must exist before most setup methods run, which is why InitializeTheLittleStuff creates it
' before reading it. CheckIfStationIsRegisteredAndLicensed sends an authentication request, passes
' a good reply to HandleServerAuthenticationReply, then refreshes the settings to build the tray
' message.
#Region "Imports"

Imports System.IO
Imports Microsoft.Win32
Imports Dart.PowerTCP.Zip
Imports System.ServiceProcess
Imports System.Threading
Imports System.Xml.XPath

#End Region

Partial Public Class frmWizardGUI
    Inherits System.Windows.Forms.Form

#Region "Methods"

    ''' <summary>
    ''' Walks the logical drives and returns the root name (such as "E:\") of the first ready
    ''' removable drive whose root holds both an autorun.inf file and the directory named in the
    ''' GetDirectories call. Drives that are not ready or not removable are skipped. An exception is
    ''' logged and ends the whole scan, so drives after the failing one are not checked and "" is
    ''' returned.
    ''' </summary>
    Private Function GetIONBOXPath() As String
        Try
            For Each strDrive As String In Directory.GetLogicalDrives()
                Dim objDrive As New System.IO.DriveInfo(strDrive)
                If objDrive.IsReady Then
                    If objDrive.DriveType = IO.DriveType.Removable Then

                        Dim autoRuns As FileInfo() = objDrive.RootDirectory.GetFiles("autorun.inf")
                        Dim ION As DirectoryInfo() = objDrive.RootDirectory.GetDirectories("ION")
                        If autoRuns.Length > 0 And ION.Length > 0 Then
                            Return objDrive.RootDirectory.Name
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            'catches the exception if there is an empty removable drive with no disk.
            g_objLogger.Log(ex, Logger.EventCategory.Backup, Logger.EventID.ErrorFindingIONBOX, "")
        End Try
        ' "" means no matching drive was found or the scan failed; callers cannot tell these two
        ' cases apart.
        Return ""
    End Function

    ''' <summary>
    ''' Has three outcomes. For a lost engine connection it offers a reconnect; a success returns, a
    ''' failure ends the process, and a refusal falls through to the normal handling. With
    ''' blnAllowSendToServer the error dialog may send the exception through the engine. Otherwise
    ''' only ex.Message is shown. An exception thrown while sending is not caught here and reaches
    ''' the caller after the progress form is closed.
    ''' </summary>
    Friend Sub DisplayAndHandleException(ByVal ex As Exception, Optional ByVal blnAllowSendToServer As Boolean = True)
        Dim objMsgBox As New frmMessageBox
        ' The cursor is reset first so the dialogs below are not shown under a wait cursor left by
        ' the failed operation.
        Me.Cursor = Cursors.Default

        'The following Error-Handling code is to handle when the service is disconnected through
        'services.msc.

        If (ex.Message.Contains("connection to ION engine is not established")) Then
            Dim result As Boolean
            result = MessageBox.Show("ION is not able to communicate with the ION engine.  This may be " & _
                                "because the connection was broken or it is not runninng.  Would " & _
                                "you like to try to reconnect?", "No connecto", MessageBoxButtons.YesNo, _
                                MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes

            If result Then
                ' The reconnect always targets the loopback address at the configured service
                ' port, and ConnectToIONService blocks until it connects or CommTimeout runs out.
                ConnectToIONService("127.0.0.1", m_objEssentialSettings.ServicePort)
                If IONengine.Connected Then
                    MessageBox.Show("Connection re-established!  Let's get back to work.", "Connected!", _
                        MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                Else
                    MessageBox.Show("Connection could not be re-established.  The ION interface " & _
                        "will now close.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End
                End If
            End If

        End If

        If blnAllowSendToServer Then

            ' Only the SendError result leads to sending; any other dialog result ends the method
            ' with nothing else shown.
            If objMsgBox.ShowDialog(Me.Owner, ex) = frmMessageBox.DialogResult.SendError Then

                Dim objProgress As frmProgress
                Dim dteStartDate, dteNowDate As Date
                Dim objTimeDiff As New TimeSpan
                ' Sending needs a live engine connection, so the method returns here after telling
                ' the user.
                If IONengine Is Nothing OrElse Not IONengine.Connected Then
                    'Not connected, must wait until connections can be established again
                    MessageBox.Show("Cannot send error because this station is not currently connected to " & _
                    "the TalroTix server.  The message will be sent once a conneciton has been " & _
                    "re-established.", "Send Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If

                objProgress = New frmProgress("Sending error to TalroTix.  " & _
                        "This may take a moment...")
                ' The progress form is shown modeless and given 200 ms of message pumping so it
                ' paints before the send call blocks the UI thread.
                objProgress.Show(Me)

                DoEventsAndChill(200)

                Try
                    SendErrorToTalroTixServer(ex)

                    dteStartDate = Now
                    objTimeDiff = New TimeSpan
                    DoEventsAndChill(200)
                    ' The form is closed inside the Try so it is gone before the thank-you box
                    ' appears; the Finally closes it as well for the path where sending throws.
                    objProgress.Close()
                    DoEventsAndChill(200)

                    MessageBox.Show("Thank you for sending this error message to TalroTix.  " & _
                            "We apologize that you are receiving this error and appreciate your assistance " & _
                            "in helping us troubleshoot and fix it.  Please check out our support forum at " & _
                            "support.talrotix.example for more assistance.", _
                        "Error Sent", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Finally
                    DoEventsAndChill(20)
                    objProgress.Close()
                    objProgress = Nothing

                End Try

            End If
        Else
            MessageBox.Show(ex.Message, "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If


    End Sub

    ''' <summary>
    ''' Picks the startup radio button. An installed service with Automatic start means
    ''' run-as-service. Otherwise the registry flag read by GetIONStartupFromRegistry picks
    ''' after-login, and its absence picks manual. The service account and startup type boxes are
    ''' filled and shown only when a service is installed; otherwise they read "N/A" and are hidden.
    ''' </summary>
    Private Sub AdjustStartupOptionByServiceState()

        If IsIONinstalledAsAService() Then

            If GetServiceStartupType() = ServiceProcess.ServiceStartMode.Automatic Then
                optSettingStartOptionsRunAsService.Checked = True

            Else

                If GetIONStartupFromRegistry() Then
                    optSettingStartOptionsAfterLogin.Checked = True
                Else
                    optSettingStartOptionsManual.Checked = True
                End If

            End If

            txtSettingsStartupOptionsServiceAccount.Text = GetServiceAccountName()
            txtSettingsStartupOptionsStartupType.Text = GetServiceStartupType().ToString()
            txtSettingsStartupOptionsServiceAccount.Visible = True
            txtSettingsStartupOptionsStartupType.Visible = True

        Else
            'not running as service

            If GetIONStartupFromRegistry() Then
                optSettingStartOptionsAfterLogin.Checked = True
            Else
                optSettingStartOptionsManual.Checked = True
            End If

            txtSettingsStartupOptionsServiceAccount.Text = "N/A"
            txtSettingsStartupOptionsStartupType.Text = "N/A"

            txtSettingsStartupOptionsServiceAccount.Visible = False
            txtSettingsStartupOptionsStartupType.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Order matters here: m_objGlobalSettings is created before its FunID is read and before
    ''' UpdateStationIDTextBox and InitializeRegistrationInfo use it. Each combo is cleared before
    ''' it is filled, so calling this again does not duplicate items.
    ''' </summary>
    Private Sub InitializeTheLittleStuff()
        'this sub conveniently initializes a lot of the very small stuff which
        'don't warrant their own separate routines

        'wizard
        cboRestoreWhatShowType.Items.Clear()
        cboRestoreWhatShowType.Items.Add(m_strRESTORE_SHOW_TYPE_ALL)
        cboRestoreWhatShowType.Items.Add(m_strRESTORE_SHOW_TYPE_ONLY_CURRENT_SET)

        'offsites
        cboOffsiteConnectType.Items.Clear()
        cboOffsiteConnectType.Items.Add(m_strOFFSITE_CONNECT_TYPE_EXTERNAL_ONLY)
        cboOffsiteConnectType.Items.Add(m_strOFFSITE_CONNECT_TYPE_INTERNAL_ONLY)
        cboOffsiteConnectType.Items.Add(m_strOFFSITE_CONNECT_TYPE_ALTERNATE_IP)

        'schedule
        rtbMonitoringPhoneMsg.Text = "You may choose to be notified via phone within 1 business day " & _
                                        "of any errors that occur on your system."

        'Initialize Global Settings Object
        If m_objGlobalSettings Is Nothing Then
            ' Created only when absent, so an instance that already exists is kept with its
            ' current values.
            m_objGlobalSettings = New GlobalSettings(m_rmsIONengine)
        End If

        AdjustTitleImageAccordingToLicense()
        AdjustInstallServiceMenuOptionByServiceState()
        HideAllTabs()

        txtRegistrationCustomerID.Text = m_objGlobalSettings.FunID

        Text = "TalroTix ION"

        utvWhat.Nodes.Clear()

        '*********************************************************
        'Remove what node from the wizard
        utvWhat.Nodes.Clear()
        '********************************************************
        UpdateStationIDTextBox()
        PopulateOutputCombos()
        PopulateNamingConventionCombos()

        ToggleWhatToBackupTabAppearance()

        PopulateBandwidthTab()
        PopulateTheComboWithDays(cboScheduleMonthDay)


        ' Settings that belong to a different station than this machine always show the station
        ' chooser; for this machine the ShowRemoteDropDown setting decides.
        If m_objGlobalSettings.StationID <> m_objGlobalSettingsThisMachine.StationID Then
            cboWelcomeChooseStation.Visible = True
            lblWelcomeChooseStation.Visible = True
        Else
            cboWelcomeChooseStation.Visible = m_objGlobalSettings.ShowRemoteDropDown
            lblWelcomeChooseStation.Visible = m_objGlobalSettings.ShowRemoteDropDown
        End If

        ' The two status labels take the strip's back colour so they blend into the status bar.
        tsslListener.BackColor = stsWizard.BackColor
        tsslServerConnectionStatus.BackColor = stsWizard.BackColor

        PopulateNamingConventionCombos()
        InitializeRegistrationInfo()

    End Sub

    ''' <summary>
    ''' Removes the step 2 and step 3 pages so registration starts on the first step, then fills the
    ''' customer ID and a station name. The machine name is used when no user-given name is stored.
    ''' </summary>
    Private Sub InitializeRegistrationInfo()

        If tbcRegistration.TabPages.Contains(tabRegistrationStep2) Then
            tbcRegistration.TabPages.Remove(tabRegistrationStep2)
        End If

        If tbcRegistration.TabPages.Contains(tabRegistrationStep3) Then
            tbcRegistration.TabPages.Remove(tabRegistrationStep3)
        End If

        Me.txtRegisterCustomerID.Text = m_objGlobalSettings.FunID
        ' Trim makes a whitespace-only name count as blank here, whereas UpdateStationIDTextBox
        ' compares without trimming, so a name of "  " would show as-is there.
        If m_objGlobalSettings.UserGivenStationName.Trim = "" Then
            Me.txtRegisterStationName.Text = My.Computer.Name
        Else
            Me.txtRegisterStationName.Text = m_objGlobalSettings.UserGivenStationName
        End If


    End Sub


    Private Sub AdjustConfirmationMessageByMonitoring()

    End Sub

    ''' <summary>
    ''' Fills 29 items. Indexes 0 to 27 are the day number with the text from GetNumberSuffix
    ''' appended, and index 28 is "Last day of the month". Stopping at 28 keeps every listed day
    ''' present in every month; later days are reached only through the last-day entry.
    ''' </summary>
    Friend Shared Sub PopulateTheComboWithDays(ByVal cbo As System.Windows.Forms.ComboBox)
        Dim intCount As Integer
        Dim strFirstItem As String
        cbo.Items.Clear()

        For intCount = 1 To 28
            strFirstItem = GetNumberSuffix(intCount)
            cbo.Items.Add(intCount.ToString & strFirstItem)
        Next

        'the last day of the month
        cbo.Items.Add("Last day of the month")
    End Sub

    ''' <summary>
    ''' Fills the three output combos on this form through the Shared helpers below, which accept
    ''' any ComboBox and need no form instance.
    ''' </summary>
    Friend Sub PopulateOutputCombos()

        PopulateBackupOutputCombo(cboOutputType)
        PopulateBackupCompressionCombo(cboOutputCompression)
        PopulateBackupEncryptionCombo(cboOutputEncryption)

    End Sub

    ''' <summary>
    ''' Item order sets each option's index, so inserting or reordering entries in these helpers
    ''' shifts the index of every later entry.
    ''' </summary>
    Friend Shared Sub PopulateBackupOutputCombo(ByVal cbo As ComboBox)
        cbo.Items.Clear()
        cbo.Items.Add(m_strBACKUP_OUTPUT_SAME)
        cbo.Items.Add(m_strBACKUP_OUTPUT_ZIP)
    End Sub

    Friend Shared Sub PopulateBackupCompressionCombo(ByVal cbo As ComboBox)
        cbo.Items.Clear()
        cbo.Items.Add(m_strBACKUP_COMPRESSION_BEST)
        cbo.Items.Add(m_strBACKUP_COMPRESSION_NORMAL)
        cbo.Items.Add(m_strBACKUP_COMPRESSION_FASTEST)
    End Sub

    Friend Shared Sub PopulateBackupEncryptionCombo(ByVal cbo As ComboBox)
        cbo.Items.Clear()
        cbo.Items.Add(m_strBACKUP_ENCRYPTION_NONE)
        cbo.Items.Add(m_strBACKUP_ENCRYPTION_STANDARD)
        cbo.Items.Add(m_strBACKUP_ENCRYPTION_AES_128)
        cbo.Items.Add(m_strBACKUP_ENCRYPTION_AES_192)
        cbo.Items.Add(m_strBACKUP_ENCRYPTION_AES_256)
    End Sub

    ''' <summary>
    ''' Each naming pattern is shown with the job-name token removed and the remainder trimmed, so
    ''' the combo lists only the date and time part of each pattern.
    ''' </summary>
    Private Sub PopulateNamingConventionCombos()
        'Restore Display Combo

        With cboJobNamingConvention.Items
            .Clear()
            .Add(m_strCONVENTION_JOBNAME_DATE.Replace(m_strCONVENTION_JOBNAME, "").Trim)
            .Add(m_strCONVENTION_JOBNAME_DATE_TIME.Replace(m_strCONVENTION_JOBNAME, "").Trim)
            .Add(m_strCONVENTION_JOBNAME_DATE_24TIME.Replace(m_strCONVENTION_JOBNAME, "").Trim)
            .Add(m_strCONVENTION_JOBNAME_LONGDATE.Replace(m_strCONVENTION_JOBNAME, "").Trim)
            ' This pattern is a literal rather than a constant and sits at index 4, between the
            ' long-date and long-date-24-hour entries.
            .Add("[Job Name] - MMM_dd_yyyy @ hh_mm_ss tt".Replace(m_strCONVENTION_JOBNAME, "").Trim) 'the old display format
            .Add(m_strCONVENTION_JOBNAME_LONGDATE_24TIME.Replace(m_strCONVENTION_JOBNAME, "").Trim)
        End With

    End Sub

    ''' <summary>
    ''' When no user-given name is stored, the machine name is shown. In VB the = "" comparison is
    ''' also true for Nothing.
    ''' </summary>
    Private Sub UpdateStationIDTextBox()
        Dim strStationID As String

        If m_objGlobalSettings.UserGivenStationName = "" Then
            strStationID = My.Computer.Name
            txtStationEasyID.Text = strStationID
        Else
            txtStationEasyID.Text = m_objGlobalSettings.UserGivenStationName
        End If

    End Sub

    ''' <summary>
    ''' Value goes back to g_intZERO before Maximum changes, so the bar starts empty whatever
    ''' maximum follows.
    ''' </summary>
    Private Sub InitializeProgressBar(ByVal pbr As ProgressBar, ByVal intMaximum As Integer)
        'this sub basically just resets a progress bar so that
        'work may be carried on after a previous use of the progress bar
        pbr.Value = g_intZERO
        pbr.Maximum = intMaximum
    End Sub

    ''' <summary>
    ''' Asks a connected remote station whether this station may use it remotely. The request
    ''' carries this machine's user-given station name and a random transmission ID.
    ''' WaitForReplyFromRemoteStation is then given the expected reply type, the ID and a limit of
    ''' 60. The method throws when there is no connection or no reply. It returns True on success,
    ''' or False with the remote station's message in strReason.
    ''' </summary>
    Private Function CheckIfStationIsAuthorizedForRemoteAccess(ByVal objRM As RemoteStation, ByRef strReason As String) As Boolean
        'this function will send a message to objRM to see if remote access is authorized
        'the current station. Reason for the decision of refusal is returned in strReason

        Dim intTransmissionID As Integer
        Dim objMR As RemoteStation.MessageReply
        Dim stcRAAR As MessageTranslator.RemoteAccessAuthorizationReply
        ' strReason is cleared first, so it is "" on the True path and when an exception is
        ' thrown.
        strReason = ""

        If objRM Is Nothing OrElse Not objRM.Connected Then
            Throw New Exception("Remote connection is not authorized because no connection is established.")
        End If

        'send request
        intTransmissionID = MessageTranslator.GetRandomTransmissionID
        objRM.SendMessage(MessageTranslator.CreateRemoteAccessAuthorizationRequest _
                (m_objGlobalSettingsThisMachine.UserGivenStationName), intTransmissionID, Now)

        'wait for reply
        objMR = WaitForReplyFromRemoteStation(objRM, MessageTranslator.EventTypes.xoRemoteAccessAuthorizationReply, intTransmissionID, 60)

        'get reply
        If objMR Is Nothing Then Throw New Exception("No authorization reply was received from remote station.")
        stcRAAR = MessageTranslator.GetRemoteAccessAuthorizationReply(objMR.Message)

        If stcRAAR.blnSuccess Then Return True

        strReason = stcRAAR.strMsg
        Return False

    End Function

    ''' <summary>
    ''' Replaces IONengine with a new station for the given address and port and waits for it to
    ''' connect. The 131072-byte send and 262144-byte receive buffers apply only when global
    ''' settings have not been created yet, as can happen on an early reconnect. Example: with
    ''' CommTimeout at 30, the loop gives up once more than 30 seconds have passed. The method
    ''' returns either way, and callers read IONengine.Connected to learn the result.
    ''' </summary>
    Friend Sub ConnectToIONService(ByVal strIPAddress As String, ByVal intPort As Integer)
        'this sub basically just establishes a connection to the local listener
        Dim intSendBufferSize As Integer = 131072
        Dim intReceiveBufferSize As Integer = 262144

        If m_objGlobalSettings IsNot Nothing Then
            intSendBufferSize = m_objGlobalSettings.SendBufferSize
            intReceiveBufferSize = m_objGlobalSettings.ReceiveBufferSize
        End If

        IONengine = LocalStation.CreateRemoteStation(strIPAddress, intPort, _
        intSendBufferSize, intReceiveBufferSize)

        IONengine.Connect()

        ' A 2 ms pause with message pumping lets the connect attempt start before the timed loop.
        DoEventsAndChill(2)

        Dim dteStartDate, dteNowDate As Date
        Dim objTimeDiff As New TimeSpan

        dteStartDate = Now

        ' Application.DoEvents keeps the form responsive during the wait, but it also lets other
        ' UI events run while this method is still on the stack.
        While Not IONengine.Connected
            Application.DoEvents()
            dteNowDate = Now
            objTimeDiff = dteNowDate.Subtract(dteStartDate)

            If objTimeDiff.TotalSeconds > m_objEssentialSettings.CommTimeout Then
                Application.DoEvents()
                Exit While
            End If
        End While

    End Sub

    ''' <summary>
    ''' Same connect-and-wait as ConnectToIONService, but the new station is returned instead of
    ''' being stored in IONengine. It reads buffer sizes from m_objGlobalSettings with no fallback,
    ''' so that object must exist. The returned station may still be unconnected.
    ''' </summary>
    Private Function ConnectToIONService2(ByVal strIPAddress As String, ByVal intPort As Integer) As RemoteStation
        'this sub basically just establishes a connection to the local listener

        Dim objRemoteStation As RemoteStation

        objRemoteStation = LocalStation.CreateRemoteStation(strIPAddress, intPort, _
        m_objGlobalSettings.SendBufferSize, m_objGlobalSettings.ReceiveBufferSize)

        objRemoteStation.Connect()
        DoEventsAndChill(2)

        Dim dteStartDate, dteNowDate As Date
        Dim objTimeDiff As New TimeSpan

        dteStartDate = Now

        While Not objRemoteStation.Connected
            Application.DoEvents()
            objTimeDiff = Now.Subtract(dteStartDate)

            If objTimeDiff.TotalSeconds > m_objEssentialSettings.CommTimeout Then
                Application.DoEvents()
                Exit While
            End If
        End While

        Return objRemoteStation

    End Function

    ''' <summary>
    ''' Connects an existing RemoteStation with the same timed, message-pumping wait and reports
    ''' whether it ended up connected.
    ''' </summary>
    Private Function ConnectToRemoteStation(ByVal objRemoteStation As RemoteStation) As Boolean
        'this function will connect to a machine that is identified by a RemoteStation object (objRemoteStation)
        'the reason for this function seperatly and instead of simply calling connect is because
        'we need to create a couple remote stations with the localstation in this class
        'and we need to also call connect on all of them which would result in 
        'much redundant codes with the ConnectToIONService2 sub above

        objRemoteStation.Connect()

        Dim dteStartDate, dteNowDate As Date
        Dim objTimeDiff As New TimeSpan

        dteStartDate = Now

        While Not objRemoteStation.Connected
            Application.DoEvents()
            objTimeDiff = Now.Subtract(dteStartDate)

            If objTimeDiff.TotalSeconds > m_objEssentialSettings.CommTimeout Then
                Application.DoEvents()
                Exit While
            End If
        End While

        If objRemoteStation Is Nothing Then Return True

        Return objRemoteStation.Connected

    End Function

    ''' <summary>
    ''' Builds a station from a stored record's ExternalIP and Port with the configured buffer
    ''' sizes. Only the external address is tried here.
    ''' </summary>
    Private Function ConnectToRemoteStation(ByVal objDBRemoteStation As StoredStations) As Boolean

        Dim objRemoteStation As RemoteStation
        objRemoteStation = LocalStation.CreateRemoteStation _
        (objDBRemoteStation.ExternalIP, objDBRemoteStation.Port, _
            m_objGlobalSettings.SendBufferSize, m_objGlobalSettings.ReceiveBufferSize)

        Return ConnectToRemoteStation(objRemoteStation)

    End Function

    ''' <summary>
    ''' Pumps pending window messages once, then blocks the calling thread for the given
    ''' milliseconds, so the UI does not respond during the sleep itself.
    ''' </summary>
    Private Sub DoEventsAndChill(ByVal intChillMilliSeconds As Integer)
        Application.DoEvents()
        Thread.Sleep(intChillMilliSeconds)
    End Sub

    ''' <summary>
    ''' When the engine is connected, sends a server authentication request and waits for the reply.
    ''' A timeout or other failure is logged and leaves the reply text "". A successful reply goes
    ''' to HandleServerAuthenticationReply, and a failed one is shown in a message box. In every
    ''' case the licence box is then updated, settings are refreshed, and a status text and icon are
    ''' chosen for the optional balloon tip and warning box.
    ''' </summary>
    Private Sub CheckIfStationIsRegisteredAndLicensed _
        (ByVal blnShowMessageBoxIfError As Boolean, ByVal blnShowToolTip As Boolean)

        Dim objProgress As New frmProgress("Check if current station is registered and licensed...", 10)

        Try

            If IONengine.Connected Then
                Dim strSARXML As String = ""
                Try
                    strSARXML = SendMessageToIONengineAndWaitForReply _
                          (MessageTranslator.CreateServerAuthenticationRequest("ION CLIENT"), _
                      MessageTranslator.EventTypes.ServerAuthenticationReply)

                Catch ex As Exception
                    'chill
                    g_objLogger.Log("Server authentication reqeust timed out", EventLogEntryType.Warning)

                End Try


                ' The progress form is shown only when "/s" is one of the command-line arguments;
                ' the collection's Contains needs an exact, case-sensitive match of the whole
                ' argument.
                If My.Application.CommandLineArgs.Contains("/s") Then objProgress.Show(Me)

                DoEventsAndChill(200)

                ' An empty string marks "no reply", because the variable starts as "" and the
                ' Catch leaves it unchanged.
                If strSARXML = "" Then
                    'server authentication request timed out
                    objProgress.pbrProgress.Value = objProgress.pbrProgress.Maximum
                    objProgress.lblMsg.Text = "Reply not received. Timed out."
                    DoEventsAndChill(1000)

                Else
                    Dim stcSAR As MessageTranslator.ServerAuthenticateReply = _
                                MessageTranslator.GetServerAuthenticationReply(strSARXML)

                    objProgress.pbrProgress.Value = objProgress.pbrProgress.Maximum
                    If stcSAR.blnSuccess Then
                        objProgress.lblMsg.Text = "Registration info retrieved"
                    Else
                        objProgress.lblMsg.Text = "Error message received from Server"
                    End If
                    DoEventsAndChill(200)

                    If stcSAR.blnSuccess Then
                        HandleServerAuthenticationReply(stcSAR)

                    ElseIf Not stcSAR.blnSuccess Then
                        objProgress.Close()
                        MessageBox.Show("Error encountered in licensing and registration process -- " _
                                        & stcSAR.strMessage, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                    End If

                End If

            End If

            AdjustLicenseState()

            Dim strToolTipText As String = ""
            ' The icon keeps the default ToolTipIcon.None and the text stays "" when no branch
            ' below matches, and then no warning box can appear.
            Dim iconToolTipIcon As ToolTipIcon

            With m_objGlobalSettings
                .Refresh()

                'check if this station has been initialized
                If .RegistrationState = GlobalSettings.RegistrationStates.Registered And _
                    .LicenseState = GlobalSettings.LicenseStates.Licensed Then

                    strToolTipText = "ION is up and running and ready to back up!"
                    iconToolTipIcon = ToolTipIcon.Info

                ElseIf .RegistrationState = GlobalSettings.RegistrationStates.Unregistered Then
                    strToolTipText = "ION is not properly registered!"
                    iconToolTipIcon = ToolTipIcon.Warning

                ElseIf .LicenseState = GlobalSettings.LicenseStates.Unlicensed Then
                    strToolTipText = "ION is not properly licensed!"
                    iconToolTipIcon = ToolTipIcon.Warning

                ElseIf .LicenseState = GlobalSettings.LicenseStates.Expired Then
                    strToolTipText = "Your license is expired, please contact TalroTix to obtain a registered license."
                    iconToolTipIcon = ToolTipIcon.Warning

                ElseIf .RegistrationState = GlobalSettings.RegistrationStates.DisconnectHold Then
                    strToolTipText = "Your license has been put on ""Disconnect Hold"" because it has not been able to contact the main " & _
                                        "server for " & m_objGlobalSettings.DisconnectPeriod.ToString & " hours.  Please ensure that your are properly " & _
                                        "connected to the internet and restart ION."
                    iconToolTipIcon = ToolTipIcon.Warning

                ElseIf .RegistrationState = GlobalSettings.RegistrationStates.DisconnectPending Then
                    ' Example: with DisconnectPeriod at 72 and last contact 50 whole hours ago,
                    ' the text says 22 hours remain.
                    Dim intHoursSinceLastCommunication As Long = DateDiff(DateInterval.Hour, m_objGlobalSettings.LastCommunicationWithServer, Now)
                    Dim intHoursUntilDisconnectHold As Long = m_objGlobalSettings.DisconnectPeriod - intHoursSinceLastCommunication

                    strToolTipText = "Your are currently licensed but ION has not been able to contact the main server.  "
                    strToolTipText = strToolTipText & "Please address this problem within " & intHoursUntilDisconnectHold.ToString & _
                        " hours or ION will not process any backups."
                    iconToolTipIcon = ToolTipIcon.Warning

                End If

            End With

            If blnShowToolTip Then
                ntiTrayIcon.ShowBalloonTip(5, "ION", strToolTipText, iconToolTipIcon)
            End If

            ' A warning box appears only when a warning icon was chosen, so the good state and the
            ' unmatched state never show one.
            If blnShowMessageBoxIfError And iconToolTipIcon = ToolTipIcon.Warning Then
                MessageBox.Show("Your ION license needs attention:" & vbCr & vbCr & strToolTipText, _
                "ION", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Finally
            objProgress.Close()
            objProgress = Nothing

        End Try

    End Sub

    Private Sub SetControlsToDisconnectedState()
        HideAllTabs()
        ShowTabsAccordingToLicensingAndRegistrationState()
    End Sub

    ''' <summary>
    ''' Returns True only when the hours since last server contact strictly exceed DisconnectPeriod,
    ''' and logs an error. Otherwise it logs a warning with the hours left and returns False.
    ''' Example: a period of 72 with exactly 72 hours elapsed is not exceeded and logs 0 hours
    ''' remaining.
    ''' </summary>
    Private Function IsDisconnectPeriodExceeded() As Boolean
        Dim dteLastDate As Date = m_objGlobalSettings.LastCommunicationWithServer
        Dim intHoursSinceLastCommunication As Long = DateDiff(DateInterval.Hour, dteLastDate, Now)
        Dim intHoursUntilDisconnectHold As Long

        If intHoursSinceLastCommunication > m_objGlobalSettings.DisconnectPeriod Then

            g_objLogger.Log("Contact with TalroTix main serverhas not been " & _
            "established for a period longer than " & m_objGlobalSettings.DisconnectPeriod.ToString & _
            " hours.  Please ensure that this machine can successfully contact the " & _
            "internet.  Contact customer service if you are in need of any assistance", EventLogEntryType.Error)

            Return True
        Else
            intHoursUntilDisconnectHold = m_objGlobalSettings.DisconnectPeriod - intHoursSinceLastCommunication
            g_objLogger.Log("Cannot contact TalroTix main server.  Connection must " & _
            "be restored in " & intHoursUntilDisconnectHold.ToString & _
            " hours or software will not function until communication is restored.", EventLogEntryType.Warning)

            Return False
        End If

    End Function

    ''' <summary>
    ''' Marks the transmission confirmed, stamps it with the current time and persists it through
    ''' Save.
    ''' </summary>
    Private Sub SetEventTransmissionStatusToConfirmed _
        (ByVal objEventTransmission As EventTransmissions)

        With objEventTransmission
            .Status = EventTransmissions.TransmissionStatuses.Confirmed
            .ConfrimDate = Now
            .Save()
        End With
    End Sub

#Region "Handlers"

    ''' <summary>
    ''' Settings are refreshed first so AdjustLicenseState and the title image read the values the
    ''' server reply updated. The window title joins the reply's licence version with the assembly
    ''' version only when a licence version was sent.
    ''' </summary>
    Private Sub HandleServerAuthenticationReply(ByVal stcSAR As MessageTranslator.ServerAuthenticateReply)

        m_objGlobalSettings.Refresh()

        If stcSAR.strLicenseVersion <> "" Then
            Me.Text = "ION - " & stcSAR.strLicenseVersion & " - " & My.Application.Info.Version.ToString
        End If

        AdjustLicenseState()
        AdjustTitleImageAccordingToLicense()
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Maps the stored licence type to the licence text box. Registered server and workstation
    ''' licences never show expiry. Evaluation and reseller licences show "License Expired" once
    ''' ExpirationDate is before today. Any other type shows the generic error text.
    ''' </summary>
    Private Sub AdjustLicenseState()

        ' LicenseTypes has no member for 0 (no type stored), so it is compared as a number.
        If m_objGlobalSettings.LicenseType = CType(0, GlobalSettings.LicenseTypes) Then
            txtLicenseState.Text = "Licensed Type Error"
        ElseIf m_objGlobalSettings.LicenseType = GlobalSettings.LicenseTypes.RegisteredServer Or _
        m_objGlobalSettings.LicenseType = GlobalSettings.LicenseTypes.RegisteredWorkstation Then

            If m_objGlobalSettings.LicenseType = GlobalSettings.LicenseTypes.RegisteredServer Then
                txtLicenseState.Text = "Licensed Server"
            Else
                txtLicenseState.Text = "Licensed Workstation"
            End If
        ElseIf m_objGlobalSettings.LicenseType = GlobalSettings.LicenseTypes.Evaluation Or _
        m_objGlobalSettings.LicenseType = GlobalSettings.LicenseTypes.Reseller Then
            ' Example: an expiration date of yesterday gives a day difference of -1 and shows
            ' "License Expired"; today's date gives 0 and still counts as valid.
            If DateDiff(DateInterval.Day, Now, m_objGlobalSettings.ExpirationDate) < 0 Then
                txtLicenseState.Text = "License Expired"
            ElseIf m_objGlobalSettings.LicenseType = GlobalSettings.LicenseTypes.Reseller Then
                txtLicenseState.Text = "Reseller License"
            Else
                txtLicenseState.Text = "Evaluation License"
            End If

        Else
            'when error or not licensed rightnow, or unregistered
            txtLicenseState.Text = "Error in license!"
        End If
    End Sub

    ''' <summary>
    ''' Uses the current row's Location, ends it with a directory separator, and throws if that
    ''' directory does not exist, so callers get only paths that exist at the time of the check.
    ''' </summary>
    Private Function GetQualifiedReceivePath(ByVal objRO As ReceiveRecords) As String

        Dim strReceivePath As String
        strReceivePath = objRO.Location
        strReceivePath = Formatter.AppendDirectorySeparatorIfNecessary(strReceivePath)

        If Not Directory.Exists(strReceivePath) Then
            Throw New Exception("Receive path does not exist - [" & strReceivePath & "]")
        End If

        Return strReceivePath

    End Function

    ''' <summary>
    ''' Below 100 percent the status label reads, for example, "Downloading update - 42%"; at 100 or
    ''' more the label is hidden.
    ''' </summary>
    Private Sub HandleUpdateDownloadProgress(ByVal strXML As String)
        Dim stcUDP As MessageTranslator.UpdateDownloadProgress = _
                 MessageTranslator.GetUpdateDownloadProgress(strXML)

        If stcUDP.intPercentComplete < 100 Then
            tsslUpdateStatus.Visible = True
            tsslUpdateStatus.Text = "Downloading update - " & stcUDP.intPercentComplete & _
                "%"
        Else
            tsslUpdateStatus.Visible = False
        End If

    End Sub

    Private Sub HandleJobPauseRequest(ByVal strXML As String)
        Dim stcJPR As MessageTranslator.jbJobPauseRequest = _
                  MessageTranslator.GetJobPauseRequest(strXML)

        ' Only jobs already tracked under that name change state; a pause request for an unknown
        ' job name is ignored.
        If m_colJobProcessingStats.Contains(stcJPR.JobName) Then
            m_colJobProcessingStats(stcJPR.JobName).State = _
                JobProcessingStats.JobProcessingStates.Paused
        End If
    End Sub

    Private Sub HandleJobResumeRequest(ByVal strXML As String)
        Dim stcJRR As MessageTranslator.jbJobResumeRequest = _
                 MessageTranslator.GetJobResumeRequest(strXML)
        ' Like the pause handler, a resume request for an untracked job name does nothing.
        If m_colJobProcessingStats.Contains(stcJRR.JobName) Then
            m_colJobProcessingStats(stcJRR.JobName).State = _
                JobProcessingStats.JobProcessingStates.Running
        End If
    End Sub

    ''' <summary>
    ''' Parses the chunk XML and places it, with the sending station's ID, into a local
    ''' FileChunkMessage value.
    ''' </summary>
    Private Sub HandleTransferFileChunkMessage(ByVal strXML As String, ByVal intStationID As Integer)

        Dim objFCM As ION_Engine.ION_Engine.FileChunkMessage
        Dim stcTF As MessageTranslator.TransferFileChunk = _
            MessageTranslator.GetTransferFileChunk(strXML)
        objFCM.stcTF = stcTF
        objFCM.intStationID = intStationID

    End Sub

    ''' <summary>
    ''' Opens the zip archive, extracts it into the destination and clears it, then logs the elapsed
    ''' time in whole seconds, with fractions cut off: 2.9 seconds is logged as 2. If extraction
    ''' throws, the exception reaches the caller and no time is logged.
    ''' </summary>
    Private Sub DecompressFile(ByVal strSource As String, ByVal strDestination As String)

        Dim objArchive As New Archive
        Dim objStopwatch As New System.Diagnostics.Stopwatch
        objStopwatch = System.Diagnostics.Stopwatch.StartNew

        objArchive.Open(strSource)
        objArchive.Unzip(strDestination)
        objArchive.Clear()
        objArchive = Nothing

        objStopwatch.Stop()
        g_objLogger.Log("Decompression of file [" & strSource & "] took " & _
            CLng(Math.Truncate(objStopwatch.Elapsed.TotalSeconds)) & " seconds", EventLogEntryType.Information)
    End Sub

    ''' <summary>
    ''' Removes replies whose DateDiff in hours from receipt to now is not zero. Removal uses the
    ''' reply's MessageType as the key, so the collection is keyed by message type.
    ''' </summary>
    Private Sub CleanupMessageReplyCollection()
        For Each objMR As RemoteStation.MessageReply In m_colMessageReplies
            If DateDiff(DateInterval.Hour, objMR.DateReceived, Now) <> 0 Then
                m_colMessageReplies.Remove(objMR.MessageType)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Visits every row of objRO. Each existing Location folder is deleted recursively and counted,
    ''' and a missing folder is only logged. Every row gets PurgeDate set to now, even when its
    ''' folder was missing. Save runs once after the loop, so an exception from Directory.Delete
    ''' leaves all rows unsaved. Example: three rows with two existing folders return 2, and all
    ''' three rows are stamped.
    ''' </summary>
    Private Function DeleteIncomingTransferFilesDueForPurge(ByVal objRO As ReceiveRecords) As Integer
        'This function will delete incoming transfers that are due for purge
        'This will delete the whole data, restore and meta folders for the received transfer

        Dim intCount As Integer
        Dim intPurgeCount As Integer = 0

        With objRO
            For intCount = 0 To .Count - 1
                .CurrentRowPosition = intCount

                If Directory.Exists(.Location) Then

                    Directory.Delete(.Location, True)
                    g_objLogger.Log("Receive Operations purged [Location = " & _
                        .Location & "]", Logger.EventCategory.FileTransfer, _
                        Logger.EventID.ReceiveOperationPurged, EventLogEntryType.Information)

                    intPurgeCount += 1
                Else
                    g_objLogger.Log("Transfer could not be found to be purged [Location = " & _
                        .Location & "]", EventLogEntryType.Information)
                End If

                .PurgeDate = Now
            Next

            .Save()

        End With

        Return intPurgeCount

    End Function

#End Region

#End Region

End Class
