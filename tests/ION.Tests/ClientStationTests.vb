Imports System.Collections.Generic
Imports System.IO
Imports System.Linq
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports ION_Backup
Imports ION_Engine
Imports Xunit

''' <summary>
''' Registration, e-mail notification, stations, incoming transfers and the tray of frmWizardGUI,
''' driven through the form's own handlers against an engine started in this process on a working
''' folder of its own (with the central server's stand-in where the flow needs the server). The
''' dialogs the handlers open are answered as a user would.
''' </summary>
Public Class ClientStationTests
    Implements IDisposable

    Private Const m_strSETTINGS_KEY As String = "SOFTWARE\TalroTix\ION\Settings"
    Private Const m_strSERVICE_PORT_VALUE As String = "Service Port"

    Private ReadOnly m_objWorkingFolder As New EngineWorkingFolder
    Private ReadOnly m_objPreviousServicePort As Object
    Private ReadOnly m_intEnginePort As Integer = GetFreePort()
    Private ReadOnly m_objEngine As New Global.ION_Engine.ION_Engine
    Private ReadOnly m_colReplies As New RemoteStation.MessageReplyCollection
    Private ReadOnly m_objServer As CentralServer.CentralServerStation
    Private ReadOnly m_lstDialogs As New List(Of String)
    Private m_rmsEngine As RemoteStation
    Private m_frm As frmWizardGUI

    Public Sub New()
        Using objKey As RegistryKey = Registry.LocalMachine.CreateSubKey(m_strSETTINGS_KEY)
            m_objPreviousServicePort = objKey.GetValue(m_strSERVICE_PORT_VALUE)
            objKey.SetValue(m_strSERVICE_PORT_VALUE, m_intEnginePort)
        End Using
        m_objServer = New CentralServer.CentralServerStation(GetFreePort(), Path.Combine(m_objWorkingFolder.Folder, "CentralServerUpdates"))
        Dim objSettings As New GlobalSettings
        objSettings.ServerPort = m_objServer.Port
        objSettings.Save()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If m_frm IsNot Nothing AndAlso Not m_frm.IsDisposed Then m_frm.Dispose()
        If m_rmsEngine IsNot Nothing AndAlso m_rmsEngine.Connected Then m_rmsEngine.Disconnect()
        m_objEngine.StopEngine(MessageTranslator.IOClosedByReasons.User, False)
        m_objServer.Stop()
        Using objKey As RegistryKey = Registry.LocalMachine.CreateSubKey(m_strSETTINGS_KEY)
            If m_objPreviousServicePort Is Nothing Then
                objKey.DeleteValue(m_strSERVICE_PORT_VALUE, False)
            Else
                objKey.SetValue(m_strSERVICE_PORT_VALUE, m_objPreviousServicePort)
            End If
        End Using
        m_objWorkingFolder.Dispose()
    End Sub

    ''' <summary>
    ''' Step 1 refuses a blank customer ID without asking the server, and shows the server's
    ''' refusal of a given one; either way registration stays at step 1.
    ''' </summary>
    <Fact>
    Public Sub RegistrationStaysAtStepOneForABlankOrRefusedCustomerID()
        m_objServer.Start()
        OpenForm()
        Run("InitializeRegistrationInfo")

        m_frm.txtRegisterCustomerID.Text = "  "
        AnswerDialogs(Sub(frmDialog As Form) frmDialog.DialogResult = DialogResult.OK, Sub() Run("upbRegistrationStep1Next_Click", m_frm.upbRegistrationStep1Next, EventArgs.Empty))
        Assert.Equal(1, m_lstDialogs.Count)
        Assert.DoesNotContain(m_objServer.Received, Function(strXML) MessageTranslator.DetermineMessageType(strXML) = MessageTranslator.EventTypes.ValidateFunIDRequest)

        m_frm.txtRegisterCustomerID.Text = "CUST-1"
        AnswerDialogs(Sub(frmDialog As Form) frmDialog.DialogResult = DialogResult.OK, Sub() Run("upbRegistrationStep1Next_Click", m_frm.upbRegistrationStep1Next, EventArgs.Empty))
        Assert.Equal(2, m_lstDialogs.Count)
        Assert.Contains(m_objServer.Received, Function(strXML) MessageTranslator.DetermineMessageType(strXML) = MessageTranslator.EventTypes.ValidateFunIDRequest)
        ' The station keeps no customer ID, so the next start opens on step 1 again.
        Assert.Equal("", New GlobalSettings().FunID)
        Assert.Same(m_frm.tabRegistrationStep1, m_frm.tbcRegistration.SelectedTab)
        Assert.False(m_frm.tbcRegistration.TabPages.Contains(m_frm.tabRegistrationStep2))
    End Sub

    ''' <summary>
    ''' The e-mail page's addresses, subject and choices are saved in the station's settings in the
    ''' numbers the engine and the server read.
    ''' </summary>
    <Fact>
    Public Sub EmailNotificationChoicesAreSavedInTheSettings()
        Dim objSettings As New GlobalSettings
        objSettings.Monitored = True
        objSettings.Save()
        OpenForm()

        m_frm.lvwEmailNotificationAddresses.Items.Add("Ops Desk").SubItems.Add("ops@example.com")
        m_frm.cboEmailNotificationSubject.Text = "Nightly report"
        m_frm.chkEmailNotificationEnable.Checked = True
        m_frm.optEmailAnyMonitoredJob.Checked = True
        m_frm.chkEmailOnlyIfErrors.Checked = True
        m_frm.chkEmailNotificationDaily.Checked = True
        m_frm.chkEmailInactivity.Checked = False
        AnswerDialogs(Sub(frmDialog As Form) frmDialog.DialogResult = DialogResult.OK, Sub() Run("upbEmailNotificationSave_Click", m_frm.upbEmailNotificationSave, EventArgs.Empty))

        Dim objSaved As New GlobalSettings
        Assert.Equal("Ops Desk|ops@example.com", objSaved.EmailNotificationAddresses)
        Assert.Equal("Nightly report", objSaved.EmailNotificationSubject)
        Assert.Equal(MessageTranslator.EmailJobNotificationTypes.MonitoredJobOnlyErrors, objSaved.EmailJobNotificationType)
        Assert.Equal(MessageTranslator.AutoNotificationTypes.Daily, objSaved.EmailAutoNotificationType)

        ' An address added through its dialog may end in a domain of more than four letters.
        Dim blnAsked As Boolean = False
        AnswerDialogs(Sub(frmDialog As Form)
                          If TypeOf frmDialog Is frmAddEmail AndAlso Not blnAsked Then
                              blnAsked = True
                              CType(frmDialog, frmAddEmail).txtName.Text = "Night Desk"
                              CType(frmDialog, frmAddEmail).txtEmail.Text = "night@example.company"
                              ' Pressed after this answer returns, so a refusal's message box is answered too.
                              frmDialog.BeginInvoke(Sub() GetType(frmAddEmail).GetMethod("OK_Button_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frmDialog, {Nothing, EventArgs.Empty}))
                          Else
                              frmDialog.DialogResult = If(TypeOf frmDialog Is frmAddEmail, DialogResult.Cancel, DialogResult.OK)
                          End If
                      End Sub, Sub() Run("btnGSNotificationAdd_Click", m_frm.btnEmailNotificationAdd, EventArgs.Empty))
        AnswerDialogs(Sub(frmDialog As Form) frmDialog.DialogResult = DialogResult.OK, Sub() Run("upbEmailNotificationSave_Click", m_frm.upbEmailNotificationSave, EventArgs.Empty))
        Assert.Equal("Ops Desk|ops@example.com;Night Desk|night@example.company", New GlobalSettings().EmailNotificationAddresses)
    End Sub

    ''' <summary>
    ''' On the Stations page the chosen station's connection is tested (it is connected to) and the
    ''' alternate IP address given in its dialog is saved with it.
    ''' </summary>
    <Fact>
    Public Sub TheChosenStationIsTestedAndGetsItsAlternateIP()
        Dim objListener As New TcpListener(IPAddress.Loopback, 0)
        objListener.Start()
        Try
            Dim objStation As New StoredStations
            objStation.Add()
            objStation.ID = 21
            objStation.Name = "Offsite Box"
            objStation.ExternalIP = "127.0.0.1"
            objStation.LocalIP = "127.0.0.1"
            objStation.AlternateIPAddress = ""
            objStation.Port = CType(objListener.LocalEndpoint, IPEndPoint).Port
            objStation.LicenseType = "Registered Workstation"
            objStation.Status = StoredStations.RemoteStationStatuses.Online
            objStation.Save()
            OpenForm()

            Run("upbWelcomeStations_Click", m_frm.upbWelcomeStations, EventArgs.Empty)
            Assert.False(m_frm.upbStationsTestConnection.Enabled)
            ' A list keeps its selection once its window exists (the form is not shown here).
            Dim hdlList As IntPtr = m_frm.lvwStationsAll.Handle
            m_frm.lvwStationsAll.Items(0).Selected = True
            Run("lvwStationsAll_SelectedIndexChanged", m_frm.lvwStationsAll, EventArgs.Empty)
            Assert.True(m_frm.upbStationsTestConnection.Enabled)

            AnswerDialogs(Sub(frmDialog As Form) frmDialog.DialogResult = DialogResult.OK, Sub() Run("upbStationsTestConnection_Click", m_frm.upbStationsTestConnection, EventArgs.Empty))
            Assert.True(objListener.Pending(), "the station was not connected to")

            m_frm.lvwStationsAll.Items(0).Selected = True
            AnswerDialogs(Sub(frmDialog As Form)
                              CType(frmDialog, frmAlternateIp).AlternateIP = "127.0.0.1"
                              frmDialog.DialogResult = DialogResult.OK
                          End Sub, Sub() Run("upbStationsAlternateIPAddress_Click", m_frm.upbStationsAlternateIPAddress, EventArgs.Empty))
            Dim objSaved As New StoredStations
            Assert.Equal(BaseObj.ReturnValue.Success, objSaved.SetByID(21))
            Assert.Equal("127.0.0.1", objSaved.AlternateIPAddress)
        Finally
            objListener.Stop()
        End Try
    End Sub

    ''' <summary>
    ''' The incoming-transfer timer asks the engine for its incoming transfers.
    ''' </summary>
    <Fact>
    Public Sub TheIncomingTransferTimerAsksTheEngine()
        OpenForm()
        Run("m_tmrIncomingTransfers_Tick", Nothing, EventArgs.Empty)
        Assert.True(WaitUntil(Function() m_colReplies.Contains(MessageTranslator.EventTypes.xoIncomingTransferStatsReply)), "no incoming transfer stats")
    End Sub

    ''' <summary>
    ''' A page's Close, its focus inside the page, leaves the tab control on a page it holds: Welcome
    ''' where it is there, else none (Mono otherwise reads the removed page). The tab control is
    ''' shown in a window of its own, so its buttons can take the focus without the wizard starting.
    ''' </summary>
    <Fact>
    Public Sub ClosingAPageLeavesTheTabControlOnAPageItHolds()
        OpenForm()
        Using frmHost As New Form
            frmHost.Controls.Add(m_frm.tbcIO)
            frmHost.Show()
            m_frm.tbcIO.TabPages.Clear()
            m_frm.tbcIO.TabPages.Add(m_frm.tabWelcome)
            m_frm.tbcIO.TabPages.Add(m_frm.tabSettings)
            m_frm.tbcIO.SelectedTab = m_frm.tabSettings
            Application.DoEvents()
            m_frm.upbSettingsClose.Focus()
            AnswerDialogs(Sub(frmDialog As Form) frmDialog.Close(), Sub() Run("upbSettingsClose_Click", m_frm.upbSettingsClose, EventArgs.Empty))
            Assert.Same(m_frm.tabWelcome, m_frm.tbcIO.SelectedTab)

            m_frm.tbcIO.TabPages.Clear()
            m_frm.tbcIO.TabPages.Add(m_frm.tabLicensing)
            m_frm.tbcIO.SelectedTab = m_frm.tabLicensing
            Application.DoEvents()
            m_frm.upbLicensingClose.Focus()
            AnswerDialogs(Sub(frmDialog As Form) frmDialog.Close(), Sub() Run("upbLicensingClose_Click", m_frm.upbLicensingClose, EventArgs.Empty))
            Assert.Equal(0, m_frm.tbcIO.TabCount)
            Assert.Equal(-1, m_frm.tbcIO.SelectedIndex)
            Assert.Empty(m_lstDialogs)
        End Using
    End Sub

    ''' <summary>
    ''' Close ION in the tray, confirmed, closes the window and leaves the engine running.
    ''' </summary>
    <Fact>
    Public Sub ClosingFromTheTrayLeavesTheEngineRunning()
        OpenForm()
        AnswerDialogs(Sub(frmDialog As Form) frmDialog.DialogResult = DialogResult.Yes, Sub() Run("tsmiTrayCloseION_Click", m_frm.tsmiTrayCloseION, EventArgs.Empty))

        Assert.True(m_frm.IsDisposed, "the window stayed open")
        Using objClient As New TcpClient
            objClient.Connect(IPAddress.Loopback, m_intEnginePort)
            Assert.True(objClient.Connected)
        End Using
    End Sub

#Region "Helpers"

    ''' <summary>
    ''' The form as the client has it after start-up: connected to the engine, its replies filed
    ''' where it waits for them. Its window exists but is not shown.
    ''' </summary>
    Private Sub OpenForm()
        m_objEngine.StartEngine()
        m_rmsEngine = ConnectToEngine(0, m_intEnginePort, m_colReplies)
        Assert.True(WaitUntil(Function() m_rmsEngine.Connected), "no connection to the engine")
        BaseObj.MessageReplies = m_colReplies

        m_frm = OpenWizardForm(m_rmsEngine, m_colReplies)
    End Sub

    ''' <summary>
    ''' Runs a handler while every dialog it opens (any form but the wizard) is noted and answered.
    ''' </summary>
    Private Sub AnswerDialogs(ByVal subAnswer As Action(Of Form), ByVal subHandler As Action)
        Dim tmrDialogs As New Timer
        tmrDialogs.Interval = 100
        AddHandler tmrDialogs.Tick,
            Sub()
                For Each frmOpen As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
                    If frmOpen IsNot m_frm AndAlso frmOpen.Visible AndAlso frmOpen.Modal Then
                        m_lstDialogs.Add(frmOpen.Text)
                        subAnswer(frmOpen)
                    End If
                Next
            End Sub
        tmrDialogs.Start()
        Try
            subHandler()
        Finally
            tmrDialogs.Stop()
            tmrDialogs.Dispose()
        End Try
    End Sub

    Private Function Run(ByVal strMethod As String, ByVal ParamArray aryArgs() As Object) As Object
        Return GetType(frmWizardGUI).GetMethod(strMethod, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(m_frm, aryArgs)
    End Function

    ''' <summary>A member of the form, a field or (for WithEvents) the property over it.</summary>
    ''' <summary>Waits while the form's window messages are handled, as its own waits do.</summary>
    Private Shared Function WaitUntil(ByVal fncCondition As Func(Of Boolean), Optional ByVal intSeconds As Integer = 30) As Boolean
        Dim dteEnd As Date = Date.Now.AddSeconds(intSeconds)
        Do Until fncCondition()
            If Date.Now > dteEnd Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
        Return True
    End Function

#End Region

End Class
