Partial Public Class frmWizardGUI
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container



        Me.mnuWizard = New System.Windows.Forms.MenuStrip
        Me.tsmiFile = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiFileMinimizeToTray = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiFileRestartClientOnly = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiFileRestartION = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiFileShutdown = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiCheckConnectivityToServerAndEngine = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiRequestRemoteStationUpdate = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiCompactDatabase = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiIONService = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OnlineHelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FAQsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.PurchaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiCheckForUpdates = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiSendErrorLogsToUP = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiSendSupportRequest = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiSendSuggestionOrComment = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.tbcIO = New System.Windows.Forms.TabControl
        Me.tabRegistration = New System.Windows.Forms.TabPage
        Me.tbcRegistration = New System.Windows.Forms.TabControl
        Me.tabRegistrationStep1 = New System.Windows.Forms.TabPage
        Me.upbRegistrationStep1Next = New UniversePictureButton3
        Me.lnkHelpRegistrationCustomerID = New System.Windows.Forms.LinkLabel
        Me.txtRegisterCustomerID = New System.Windows.Forms.TextBox
        Me.lnkRegistrationCustomerID = New System.Windows.Forms.LinkLabel
        Me.tabRegistrationStep2 = New System.Windows.Forms.TabPage
        Me.upbRegistrationStep2Back = New UniversePictureButton3
        Me.upbRegistrationStep2Next = New UniversePictureButton3
        Me.lnkHelpRegistrationStationName = New System.Windows.Forms.LinkLabel
        Me.txtRegisterStationName = New System.Windows.Forms.TextBox
        Me.lnkRegistrationStationName = New System.Windows.Forms.LinkLabel
        Me.tabRegistrationStep3 = New System.Windows.Forms.TabPage
        Me.upbRegistrationStep3Back = New UniversePictureButton3
        Me.upbRegistrationStep3Next = New UniversePictureButton3
        Me.lnkHelpRegistrationHelpChooseLicense = New System.Windows.Forms.LinkLabel
        Me.lvwLicenses = New System.Windows.Forms.ListView
        Me.colStatus = New System.Windows.Forms.ColumnHeader
        Me.colType = New System.Windows.Forms.ColumnHeader
        Me.colCB = New System.Windows.Forms.ColumnHeader
        Me.colCS = New System.Windows.Forms.ColumnHeader
        Me.colReceive = New System.Windows.Forms.ColumnHeader
        Me.colMonitor = New System.Windows.Forms.ColumnHeader
        Me.colExpires = New System.Windows.Forms.ColumnHeader
        Me.picWelcomeIONGuy = New System.Windows.Forms.PictureBox
        Me.tabLicensing = New System.Windows.Forms.TabPage
        Me.upbLicensingClose = New UniversePictureButton3
        Me.upbLicensingReset = New UniversePictureButton3
        Me.lnkLicensingHelp = New System.Windows.Forms.LinkLabel
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.upbLicensingUpdateLicense = New UniversePictureButton3
        Me.Label79 = New System.Windows.Forms.Label
        Me.Label78 = New System.Windows.Forms.Label
        Me.Label77 = New System.Windows.Forms.Label
        Me.Label76 = New System.Windows.Forms.Label
        Me.Label75 = New System.Windows.Forms.Label
        Me.Label74 = New System.Windows.Forms.Label
        Me.Label73 = New System.Windows.Forms.Label
        Me.Label70 = New System.Windows.Forms.Label
        Me.txtLicensingSQLServer = New System.Windows.Forms.TextBox
        Me.txtLicensingExchange = New System.Windows.Forms.TextBox
        Me.txtLicenseState = New System.Windows.Forms.TextBox
        Me.txtMonitored = New System.Windows.Forms.TextBox
        Me.txtLicensingCanReceive = New System.Windows.Forms.TextBox
        Me.txtLicensingCanSend = New System.Windows.Forms.TextBox
        Me.txtLicenseExpiration = New System.Windows.Forms.TextBox
        Me.txtLicenseType = New System.Windows.Forms.TextBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.upbLicensingUpdateStation = New UniversePictureButton3
        Me.Label72 = New System.Windows.Forms.Label
        Me.Label71 = New System.Windows.Forms.Label
        Me.Label69 = New System.Windows.Forms.Label
        Me.txtStationEasyID = New System.Windows.Forms.TextBox
        Me.txtRegistrationStatus = New System.Windows.Forms.TextBox
        Me.txtRegistrationCustomerID = New System.Windows.Forms.TextBox
        Me.tabSettings = New System.Windows.Forms.TabPage
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.upbSettingsSave = New UniversePictureButton3
        Me.upbSettingsClose = New UniversePictureButton3
        Me.tbcGlobalSettings = New System.Windows.Forms.TabControl
        Me.tabGSGeneral = New System.Windows.Forms.TabPage
        Me.GroupBox22 = New System.Windows.Forms.GroupBox
        Me.Label68 = New System.Windows.Forms.Label
        Me.chkSettingsShowHiddenFiles = New System.Windows.Forms.CheckBox
        Me.lnkSettingsGeneralHelp = New System.Windows.Forms.LinkLabel
        Me.GroupBox18 = New System.Windows.Forms.GroupBox
        Me.chkSettingsShowIconInSystemTray = New System.Windows.Forms.CheckBox
        Me.Label62 = New System.Windows.Forms.Label
        Me.chkSettingsMessageIONMinimized = New System.Windows.Forms.CheckBox
        Me.Label66 = New System.Windows.Forms.Label
        Me.cboSettingsMinimizeButtonAction = New System.Windows.Forms.ComboBox
        Me.Label64 = New System.Windows.Forms.Label
        Me.GroupBox17 = New System.Windows.Forms.GroupBox
        Me.lblSettingsStartupOptionsStartupType = New System.Windows.Forms.Label
        Me.txtSettingsStartupOptionsStartupType = New System.Windows.Forms.TextBox
        Me.lblSettingsStartupOptionsServiceAccont = New System.Windows.Forms.Label
        Me.txtSettingsStartupOptionsServiceAccount = New System.Windows.Forms.TextBox
        Me.optSettingStartOptionsManual = New System.Windows.Forms.RadioButton
        Me.lnkSettingsStartupOptionChangeService = New System.Windows.Forms.LinkLabel
        Me.optSettingStartOptionsAfterLogin = New System.Windows.Forms.RadioButton
        Me.optSettingStartOptionsRunAsService = New System.Windows.Forms.RadioButton
        Me.tabGSExcludeRules = New System.Windows.Forms.TabPage
        Me.grpGER = New System.Windows.Forms.GroupBox
        Me.upbGERRestoreDefaults = New UniversePictureButton3
        Me.lnkGlobalExcludeRulesHelp = New System.Windows.Forms.LinkLabel
        Me.btnGlobalExcludeRuleEdit = New System.Windows.Forms.Button
        Me.btnGlobalExcludeRuleAdd = New System.Windows.Forms.Button
        Me.btnGlobalExcludeRuleRemove = New System.Windows.Forms.Button
        Me.imlWizard = New System.Windows.Forms.ImageList(Me.components)
        Me.lvwGlobalExcludeRules = New System.Windows.Forms.ListView
        Me.colRule = New System.Windows.Forms.ColumnHeader
        Me.colValue = New System.Windows.Forms.ColumnHeader
        Me.colDescription = New System.Windows.Forms.ColumnHeader
        Me.tabGSBandwidth = New System.Windows.Forms.TabPage
        Me.GroupBox23 = New System.Windows.Forms.GroupBox
        Me.lnkSettingsBandwidthThrottleHelp = New System.Windows.Forms.LinkLabel
        Me.grpThrottleSchedule = New System.Windows.Forms.GroupBox
        Me.GroupBox26 = New System.Windows.Forms.GroupBox
        Me.chkGSBandwidthMonday = New System.Windows.Forms.CheckBox
        Me.chkGSBandwidthTuesday = New System.Windows.Forms.CheckBox
        Me.chkGSBandwidthWednesday = New System.Windows.Forms.CheckBox
        Me.chkGSBandwidthSaturday = New System.Windows.Forms.CheckBox
        Me.chkGSBandwidthFriday = New System.Windows.Forms.CheckBox
        Me.chkGSBandwidthThursday = New System.Windows.Forms.CheckBox
        Me.chkGSBandwidthSunday = New System.Windows.Forms.CheckBox
        Me.GroupBox25 = New System.Windows.Forms.GroupBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.dtpGSThrottleEnd = New System.Windows.Forms.DateTimePicker
        Me.dtpGSThrottleStart = New System.Windows.Forms.DateTimePicker
        Me.optGSThrottleSchedule = New System.Windows.Forms.RadioButton
        Me.optGSThrottleNoSchedule = New System.Windows.Forms.RadioButton
        Me.nudGSThrottleSendLimit = New System.Windows.Forms.NumericUpDown
        Me.lblGSThrottleSendLimit = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.chkGSThrottlingEnabled = New System.Windows.Forms.CheckBox
        Me.tabGSRemoteAccess = New System.Windows.Forms.TabPage
        Me.lnkSettingsRemoteHelp = New System.Windows.Forms.LinkLabel
        Me.chkSettingsRemoteAccessShow = New System.Windows.Forms.CheckBox
        Me.grpSettingsRemoteAccessPromptOptions = New System.Windows.Forms.GroupBox
        Me.cboSettingsRemoteAccessAction = New System.Windows.Forms.ComboBox
        Me.Label63 = New System.Windows.Forms.Label
        Me.nudSettingsRemoteAccessPromptSeconds = New System.Windows.Forms.NumericUpDown
        Me.lblSettingsRemoteAccessAfter = New System.Windows.Forms.Label
        Me.chkSettingsRemoteAccessPrompt = New System.Windows.Forms.CheckBox
        Me.RichTextBox2 = New System.Windows.Forms.RichTextBox
        Me.lvwSettingsRemoteAccess = New System.Windows.Forms.ListView
        Me.colRemoteAccessStationName = New System.Windows.Forms.ColumnHeader
        Me.colRemoteAccessIP = New System.Windows.Forms.ColumnHeader
        Me.cmsRemoteAccess = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiRemoteAccessSelectAll = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiRemoteAccessDeselectAll = New System.Windows.Forms.ToolStripMenuItem
        Me.tabGSAdvanced = New System.Windows.Forms.TabPage
        Me.upbSettingsAdvancedRestoreDefaults = New UniversePictureButton3
        Me.lnkSettingsAdvancedHelp = New System.Windows.Forms.LinkLabel
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label90 = New System.Windows.Forms.Label
        Me.nudSettingsFileCopyBuffer = New System.Windows.Forms.NumericUpDown
        Me.Label60 = New System.Windows.Forms.Label
        Me.Label61 = New System.Windows.Forms.Label
        Me.nudSettingsDBTimeout = New System.Windows.Forms.NumericUpDown
        Me.Label59 = New System.Windows.Forms.Label
        Me.Label58 = New System.Windows.Forms.Label
        Me.Label57 = New System.Windows.Forms.Label
        Me.Label56 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.nudSettingsReceiveBufferSize = New System.Windows.Forms.NumericUpDown
        Me.Label5 = New System.Windows.Forms.Label
        Me.nudSettingsSendBufferSize = New System.Windows.Forms.NumericUpDown
        Me.Label4 = New System.Windows.Forms.Label
        Me.nudSettingsChunkSize = New System.Windows.Forms.NumericUpDown
        Me.Label2 = New System.Windows.Forms.Label
        Me.nudSettingsCommTimeout = New System.Windows.Forms.NumericUpDown
        Me.tabSavedJobs = New System.Windows.Forms.TabPage
        Me.uobSavedJobsRun = New UniversePictureButton3
        Me.uobSavedJobsEdit = New UniversePictureButton3
        Me.PictureBox10 = New System.Windows.Forms.PictureBox
        Me.grpSavedJobs = New System.Windows.Forms.GroupBox
        Me.txtSavedJobsDestination = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.txtSavedJobsSchedule = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.txtSavedJobsNextRun = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.txtSavedJobsLastRun = New System.Windows.Forms.TextBox
        Me.Label87 = New System.Windows.Forms.Label
        Me.txtSavedJobsType = New System.Windows.Forms.TextBox
        Me.Label88 = New System.Windows.Forms.Label
        Me.cboSavedJobs = New System.Windows.Forms.ComboBox
        Me.Label89 = New System.Windows.Forms.Label
        Me.rtbSavedJobsMessage = New System.Windows.Forms.RichTextBox
        Me.upbSavedJobsDelete = New UniversePictureButton3
        Me.upbSavedJobsClose = New UniversePictureButton3
        Me.tabJobHistory = New System.Windows.Forms.TabPage
        Me.upbJobHistGoTo = New UniversePictureButton3
        Me.upbJobHistBrowseTo = New UniversePictureButton3
        Me.upbJobHistView = New UniversePictureButton3
        Me.upbJobHistDelete = New UniversePictureButton3
        Me.upbJobHistRefresh = New UniversePictureButton3
        Me.upbJobHistClose = New UniversePictureButton3
        Me.GroupBox21 = New System.Windows.Forms.GroupBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.cboJobHistFilterValue = New System.Windows.Forms.ComboBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.cboJobHistFilterColumn = New System.Windows.Forms.ComboBox
        Me.cboJobHistMode = New System.Windows.Forms.ComboBox
        Me.dgvJobHistory = New System.Windows.Forms.DataGridView
        Me.cmsOpHistory = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiOpHistoryGotoLocation = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiOpHistoryView = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiOpHistoryDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.tabStations = New System.Windows.Forms.TabPage
        Me.upbStationsRefresh = New UniversePictureButton3
        Me.upbStationsClose = New UniversePictureButton3
        Me.spcMonitor = New System.Windows.Forms.SplitContainer
        Me.spcStations = New System.Windows.Forms.SplitContainer
        Me.grpMonitorAllStations = New System.Windows.Forms.GroupBox
        Me.lvwStationsAll = New System.Windows.Forms.ListView
        Me.colStationsAllName = New System.Windows.Forms.ColumnHeader
        Me.colStationsAllExternalIP = New System.Windows.Forms.ColumnHeader
        Me.colStationsAllPort = New System.Windows.Forms.ColumnHeader
        Me.colStationsAllLocalIP = New System.Windows.Forms.ColumnHeader
        Me.colStationsAllLicenseType = New System.Windows.Forms.ColumnHeader
        Me.colStationsAllMonitored = New System.Windows.Forms.ColumnHeader
        Me.colStationsAllReceivedEnabled = New System.Windows.Forms.ColumnHeader
        Me.colStationsAllFreeSpace = New System.Windows.Forms.ColumnHeader
        Me.colStationsAllAlternateIP = New System.Windows.Forms.ColumnHeader
        Me.cmsStations = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiStationsTestConnection = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiStationsAlternateIP = New System.Windows.Forms.ToolStripMenuItem
        Me.grpStationsDataCenters = New System.Windows.Forms.GroupBox
        Me.lvwStationsDCs = New System.Windows.Forms.ListView
        Me.colStationsDCcompanyName = New System.Windows.Forms.ColumnHeader
        Me.colStationsDCname = New System.Windows.Forms.ColumnHeader
        Me.colStationsDCipAddress = New System.Windows.Forms.ColumnHeader
        Me.colStationsDCport = New System.Windows.Forms.ColumnHeader
        Me.grpMonitorActiveConnections = New System.Windows.Forms.GroupBox
        Me.lvwStationsActive = New System.Windows.Forms.ListView
        Me.colMonitorActiveStationsName = New System.Windows.Forms.ColumnHeader
        Me.colMonitorActiveStationsIP = New System.Windows.Forms.ColumnHeader
        Me.colMonitorActiveStationsPort = New System.Windows.Forms.ColumnHeader
        Me.colMonitorActiveStationsConnectedSince = New System.Windows.Forms.ColumnHeader
        Me.colMonitorActiveStationsDownSpeed = New System.Windows.Forms.ColumnHeader
        Me.colMonitorActiveStationsUpSpeed = New System.Windows.Forms.ColumnHeader
        Me.colMonitorActiveStationsTotalSent = New System.Windows.Forms.ColumnHeader
        Me.colMonitorActiveStationsTotalReceived = New System.Windows.Forms.ColumnHeader
        Me.lnkStationsHelp = New System.Windows.Forms.LinkLabel
        Me.lnkMonitorWhatIsAlternateIP = New System.Windows.Forms.Panel
        Me.upbStationsAlternateIPAddress = New UniversePictureButton3
        Me.upbStationsTestConnection = New UniversePictureButton3
        Me.lnkMonitorClose = New System.Windows.Forms.LinkLabel
        Me.lnkMonitorAlternateIP = New System.Windows.Forms.LinkLabel
        Me.lnkWelcomePgMonitorTransfers = New System.Windows.Forms.LinkLabel
        Me.lnkMonitoredAboutUs = New System.Windows.Forms.LinkLabel
        Me.tabIncomingTransfers = New System.Windows.Forms.TabPage
        Me.tbcIncomingTransfers = New System.Windows.Forms.TabControl
        Me.tabIncomingTransfersStatus = New System.Windows.Forms.TabPage
        Me.lnkIncomingTransfersHelp = New System.Windows.Forms.LinkLabel
        Me.upbIncomingTransferViewActivity = New UniversePictureButton3
        Me.upbIncomingTransferClose = New UniversePictureButton3
        Me.grpIncomingTransferSettings = New System.Windows.Forms.GroupBox
        Me.Label98 = New System.Windows.Forms.Label
        Me.txtIncomingTransferUserDiskSpace = New System.Windows.Forms.TextBox
        Me.Label96 = New System.Windows.Forms.Label
        Me.txtIncomingTransferAllocatedSpace = New System.Windows.Forms.TextBox
        Me.grpSettingsTransferNaming = New System.Windows.Forms.GroupBox
        Me.txtIncomingTransferFourthFolder = New System.Windows.Forms.TextBox
        Me.lblIncomingTransferFourthFolder = New System.Windows.Forms.Label
        Me.txtIncomingTransferDateFormat = New System.Windows.Forms.TextBox
        Me.txtIncomingTransferThirdFolder = New System.Windows.Forms.TextBox
        Me.txtIncomingTransferSecondFolder = New System.Windows.Forms.TextBox
        Me.txtIncomingTransferFirstFolder = New System.Windows.Forms.TextBox
        Me.Label100 = New System.Windows.Forms.Label
        Me.tvwIncomingTransferExample = New System.Windows.Forms.TreeView
        Me.Label99 = New System.Windows.Forms.Label
        Me.Label108 = New System.Windows.Forms.Label
        Me.Label109 = New System.Windows.Forms.Label
        Me.Label110 = New System.Windows.Forms.Label
        Me.txtIncomingTransferPort = New System.Windows.Forms.TextBox
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label111 = New System.Windows.Forms.Label
        Me.Label112 = New System.Windows.Forms.Label
        Me.Label113 = New System.Windows.Forms.Label
        Me.lnkIncomingTransferSizeFormat = New System.Windows.Forms.LinkLabel
        Me.txtIncomingTransferFreeDiskSpace = New System.Windows.Forms.TextBox
        Me.txtIncomingTransferUsedAllocatedSpace = New System.Windows.Forms.TextBox
        Me.txtIncomingTransferPath = New System.Windows.Forms.TextBox
        Me.upbIncomingTransferChange = New UniversePictureButton3
        Me.txtIncomingTransferCurrentStatus = New System.Windows.Forms.TextBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.tabIncomingTransfersCurrentActivity = New System.Windows.Forms.TabPage
        Me.upbIncomingTransfersCurrentRefresh = New UniversePictureButton3
        Me.upbIncomingTransfersCurrentClose = New UniversePictureButton3
        Me.lvwIncomingTransfers = New System.Windows.Forms.ListView
        Me.colIncomingTransfersStationName = New System.Windows.Forms.ColumnHeader
        Me.colIncomingTransferJobName = New System.Windows.Forms.ColumnHeader
        Me.Label12 = New System.Windows.Forms.Label
        Me.grpMonJobInfo = New System.Windows.Forms.GroupBox
        Me.txtIncomingTransferFilesFailed = New System.Windows.Forms.TextBox
        Me.Label94 = New System.Windows.Forms.Label
        Me.txtIncomingTransferState = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.txtIncomingTransferStartTime = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtIncomingTransferDestination = New System.Windows.Forms.TextBox
        Me.Label93 = New System.Windows.Forms.Label
        Me.pbrIncomingTransferFileProgress = New System.Windows.Forms.ProgressBar
        Me.txtIncomingTransferTimeElapsed = New System.Windows.Forms.TextBox
        Me.lblMonTimeElapsed = New System.Windows.Forms.Label
        Me.pbrIncomingTransferJobProgress = New System.Windows.Forms.ProgressBar
        Me.txtIncomingTransferSizeReceived = New System.Windows.Forms.TextBox
        Me.lblMonSizeReceived = New System.Windows.Forms.Label
        Me.txtIncomingTransferSizeExpected = New System.Windows.Forms.TextBox
        Me.lblMonSizeExpected = New System.Windows.Forms.Label
        Me.txtIncomingTransferETA = New System.Windows.Forms.TextBox
        Me.lblMonETA = New System.Windows.Forms.Label
        Me.txtIncomingTransferTransferRate = New System.Windows.Forms.TextBox
        Me.lblMonJobTransferRate = New System.Windows.Forms.Label
        Me.txtIncomingTransferFilesExpected = New System.Windows.Forms.TextBox
        Me.lblMonFilesExpected = New System.Windows.Forms.Label
        Me.txtIncomingTransferFilesReceived = New System.Windows.Forms.TextBox
        Me.lblMonFilesReceived = New System.Windows.Forms.Label
        Me.txtIncomingTransferJobName = New System.Windows.Forms.TextBox
        Me.lblMonJobName = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lnkIncomingTransferWelcome = New System.Windows.Forms.LinkLabel
        Me.lnkIncomingTransferAbout = New System.Windows.Forms.LinkLabel
        Me.tabMonitoring = New System.Windows.Forms.TabPage
        Me.lnkMonitoringHelp = New System.Windows.Forms.LinkLabel
        Me.lnkGSNotificationMoreInfo = New System.Windows.Forms.LinkLabel
        Me.tbcMonitoring = New System.Windows.Forms.TabControl
        Me.tabMonitoringEmail = New System.Windows.Forms.TabPage
        Me.upbEmailNotificationTest = New UniversePictureButton3
        Me.upbEmailNotificationSave = New UniversePictureButton3
        Me.lnkGSNotificationSample = New System.Windows.Forms.LinkLabel
        Me.chkEmailNotificationEnable = New System.Windows.Forms.CheckBox
        Me.tbcEmailNotification = New System.Windows.Forms.TabControl
        Me.tabEmailNotificationPreferences = New System.Windows.Forms.TabPage
        Me.grpEmailNotificationSendPreferences = New System.Windows.Forms.GroupBox
        Me.chkEmailOnlyIfErrors = New System.Windows.Forms.CheckBox
        Me.optEmailAnyNonMonitoredJob = New System.Windows.Forms.RadioButton
        Me.optEmailAnyMonitoredJob = New System.Windows.Forms.RadioButton
        Me.optEmailNone = New System.Windows.Forms.RadioButton
        Me.optEmailAnyJobs = New System.Windows.Forms.RadioButton
        Me.chkEmailNotificationDaily = New System.Windows.Forms.CheckBox
        Me.nudGSEmailInactivity = New System.Windows.Forms.NumericUpDown
        Me.chkEmailInactivity = New System.Windows.Forms.CheckBox
        Me.dtpGSNotificationPreferredTime = New System.Windows.Forms.DateTimePicker
        Me.lnkHelpEmailInactivity = New System.Windows.Forms.LinkLabel
        Me.lblNotificationPreferredTime = New System.Windows.Forms.Label
        Me.tabEmailNotificationList = New System.Windows.Forms.TabPage
        Me.grpEmailNotficationAddresses = New System.Windows.Forms.GroupBox
        Me.btnEmailNotificationAdd = New System.Windows.Forms.Button
        Me.btnEmailNotificationRemove = New System.Windows.Forms.Button
        Me.lvwEmailNotificationAddresses = New System.Windows.Forms.ListView
        Me.colGSNotificationName = New System.Windows.Forms.ColumnHeader
        Me.colGSNotificationEmail = New System.Windows.Forms.ColumnHeader
        Me.cboEmailNotificationSubject = New System.Windows.Forms.ComboBox
        Me.Label97 = New System.Windows.Forms.Label
        Me.tabMonitoringPhone = New System.Windows.Forms.TabPage
        Me.PictureBox6 = New System.Windows.Forms.PictureBox
        Me.lnkMonitoringPhoneMsg = New System.Windows.Forms.LinkLabel
        Me.rtbMonitoringPhoneMsg = New System.Windows.Forms.RichTextBox
        Me.picION = New System.Windows.Forms.PictureBox
        Me.tabMonitoringWeb = New System.Windows.Forms.TabPage
        Me.PictureBox7 = New System.Windows.Forms.PictureBox
        Me.lnkMonitoringWebDashboard = New System.Windows.Forms.LinkLabel
        Me.Label95 = New System.Windows.Forms.Label
        Me.lnkMonitoringWebAllComputersWeek = New System.Windows.Forms.LinkLabel
        Me.Label54 = New System.Windows.Forms.Label
        Me.lnkMonitoringWebAllComputersToday = New System.Windows.Forms.LinkLabel
        Me.Label55 = New System.Windows.Forms.Label
        Me.lnkMonitoringWebThisComputerWeek = New System.Windows.Forms.LinkLabel
        Me.Label51 = New System.Windows.Forms.Label
        Me.lnkMonitoringWebThisComputerToday = New System.Windows.Forms.LinkLabel
        Me.Label44 = New System.Windows.Forms.Label
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.upbMonitoringClose = New UniversePictureButton3
        Me.upbMonitoringWeb = New UniversePictureButton3
        Me.upbMonitoringEmail = New UniversePictureButton3
        Me.upbMonitoringPhone = New UniversePictureButton3
        Me.tabWelcome = New System.Windows.Forms.TabPage
        Me.pnlWelcome = New System.Windows.Forms.Panel
        Me.spcWelcome = New System.Windows.Forms.SplitContainer
        Me.upbWelcomeIncomingTransfers = New UniversePictureButton3
        Me.upbWelcomeMonitoring = New UniversePictureButton3
        Me.upbWelcomeSettings = New UniversePictureButton3
        Me.upbWelcomeIONisReceivingFiles = New UniversePictureButton3
        Me.upbWelcomeLicensing = New UniversePictureButton3
        Me.upbWelcomeSavedJobs = New UniversePictureButton3
        Me.upbWelcomeHistory = New UniversePictureButton3
        Me.upbWelcomeStations = New UniversePictureButton3
        Me.upbWelcomeOffsite = New UniversePictureButton3
        Me.cboWelcomeChooseStation = New System.Windows.Forms.ComboBox
        Me.lblWelcomeChooseStation = New System.Windows.Forms.Label
        Me.upbWelcomeRestore = New UniversePictureButton3
        Me.upbWelcomeJobsAreRunning = New UniversePictureButton3
        Me.upbWelcomeSetupToReceive = New UniversePictureButton3
        Me.upbWelcomeSetupEditSavedJob = New UniversePictureButton3
        Me.upbWelcomeRunJob = New UniversePictureButton3
        Me.upbWelcomeCreateBackup = New UniversePictureButton3
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.tabJobTypeOfBackup = New System.Windows.Forms.TabPage
        Me.upbBackupTypeOffsite = New UniversePictureButton3
        Me.upbBackupTypeLocal = New UniversePictureButton3
        Me.uscTypeOfBackup = New UniverseSimpleContainer
        Me.tabJobName = New System.Windows.Forms.TabPage
        Me.txtJobDescription = New System.Windows.Forms.TextBox
        Me.Label83 = New System.Windows.Forms.Label
        Me.txtJobName = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.uscStartBackup = New UniverseSimpleContainer
        Me.tabJobBackupType = New System.Windows.Forms.TabPage
        Me.rtbBackupTypeMsg = New System.Windows.Forms.RichTextBox
        Me.cboBackupParentJob = New System.Windows.Forms.ComboBox
        Me.lblOf = New System.Windows.Forms.Label
        Me.cboBackupType = New System.Windows.Forms.ComboBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.uscBackupType = New UniverseSimpleContainer
        Me.tabJobView = New System.Windows.Forms.TabPage
        Me.grpSimpleEdit = New System.Windows.Forms.GroupBox
        Me.txtEditDestination = New System.Windows.Forms.TextBox
        Me.Label107 = New System.Windows.Forms.Label
        Me.txtEditSchedule = New System.Windows.Forms.TextBox
        Me.Label106 = New System.Windows.Forms.Label
        Me.txtEditNextRun = New System.Windows.Forms.TextBox
        Me.Label105 = New System.Windows.Forms.Label
        Me.txtEditLastRun = New System.Windows.Forms.TextBox
        Me.Label104 = New System.Windows.Forms.Label
        Me.txtEditType = New System.Windows.Forms.TextBox
        Me.Label102 = New System.Windows.Forms.Label
        Me.cboEditSelectBackup = New System.Windows.Forms.ComboBox
        Me.Label101 = New System.Windows.Forms.Label
        Me.upbSimpleViewRun = New UniversePictureButton3
        Me.upbSimpleViewEdit = New UniversePictureButton3
        Me.upbSimpleViewBack = New UniversePictureButton3
        Me.uscSelectBackup = New UniverseSimpleContainer
        Me.tabJobWhat = New System.Windows.Forms.TabPage
        Me.PictureBox9 = New System.Windows.Forms.PictureBox
        Me.PictureBox8 = New System.Windows.Forms.PictureBox
        Me.txtWhatFileSize = New System.Windows.Forms.TextBox
        Me.txtWhatFileCount = New System.Windows.Forms.TextBox
        Me.Label85 = New System.Windows.Forms.Label
        Me.Label84 = New System.Windows.Forms.Label
        Me.tbcJobWhat = New System.Windows.Forms.TabControl
        Me.tabWhatCommon = New System.Windows.Forms.TabPage
        Me.chkSimpleWhatMyDesktop = New System.Windows.Forms.CheckBox
        Me.lnkSimpleWhatIsSystemState = New System.Windows.Forms.LinkLabel
        Me.lnkSimpleWhatJumpToChooseTab = New System.Windows.Forms.LinkLabel
        Me.chkSimpleWhatIECache = New System.Windows.Forms.CheckBox
        Me.chkSimpleWhatIEHistory = New System.Windows.Forms.CheckBox
        Me.chkSimpleWhatIEFavorites = New System.Windows.Forms.CheckBox
        Me.chkSimpleWhatSystemState = New System.Windows.Forms.CheckBox
        Me.chkSimpleWhatMyPics = New System.Windows.Forms.CheckBox
        Me.chkSimpleWhatMyMusic = New System.Windows.Forms.CheckBox
        Me.chkSimpleWhatIECookies = New System.Windows.Forms.CheckBox
        Me.chkSimpleWhatMyDocs = New System.Windows.Forms.CheckBox
        Me.tabWhatChooseFiles = New System.Windows.Forms.TabPage
        Me.Label14 = New System.Windows.Forms.Label
        Me.cboSimpleWhatJumpTo = New System.Windows.Forms.ComboBox
        Me.utvWhat = New UniverseTreeView
        Me.imlState = New System.Windows.Forms.ImageList(Me.components)
        Me.tabWhatOutlook = New System.Windows.Forms.TabPage
        Me.chkSimpleOutlookAttemptRestart = New System.Windows.Forms.CheckBox
        Me.chkSimpleOutlookAttemptClose = New System.Windows.Forms.CheckBox
        Me.chkSimpleOutlookBackup = New System.Windows.Forms.CheckBox
        Me.lvwSimpleOutlookFiles = New System.Windows.Forms.ListView
        Me.colSimpleOutlookFileName = New System.Windows.Forms.ColumnHeader
        Me.colSimpleOutlookSize = New System.Windows.Forms.ColumnHeader
        Me.colSimpleOutlookLocation = New System.Windows.Forms.ColumnHeader
        Me.optSimpleOutlookChoose = New System.Windows.Forms.RadioButton
        Me.optSimpleOutlookAll = New System.Windows.Forms.RadioButton
        Me.tabWhatSQLServer = New System.Windows.Forms.TabPage
        Me.chkSQLServer = New System.Windows.Forms.CheckBox
        Me.grpSQLServer = New System.Windows.Forms.GroupBox
        Me.lvwSQLDatabases = New System.Windows.Forms.ListView
        Me.colSQLDatabaseName = New System.Windows.Forms.ColumnHeader
        Me.optSQLAuthenticationSQLServer = New System.Windows.Forms.RadioButton
        Me.optSQLAuthenticationWindows = New System.Windows.Forms.RadioButton
        Me.txtSQLPassword = New System.Windows.Forms.TextBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.txtSQLUsername = New System.Windows.Forms.TextBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.lnkSQLConnect = New System.Windows.Forms.LinkLabel
        Me.Label35 = New System.Windows.Forms.Label
        Me.cboSQLChooseInstance = New System.Windows.Forms.ComboBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.tabWhatExchange = New System.Windows.Forms.TabPage
        Me.grpExchange = New System.Windows.Forms.GroupBox
        Me.txtExchangeServerName = New System.Windows.Forms.TextBox
        Me.lvwExchangeStorageGroups = New System.Windows.Forms.ListView
        Me.colStorageGroup = New System.Windows.Forms.ColumnHeader
        Me.Label38 = New System.Windows.Forms.Label
        Me.chkExchange = New System.Windows.Forms.CheckBox
        Me.uscWhatBackup = New UniverseSimpleContainer
        Me.tabJobWhereBackup = New System.Windows.Forms.TabPage
        Me.upbWhereBrowse = New UniversePictureButton3
        Me.txtJobExample = New System.Windows.Forms.TextBox
        Me.lblExample = New System.Windows.Forms.Label
        Me.cboJobNamingConvention = New System.Windows.Forms.ComboBox
        Me.chkJobNameAppendDate = New System.Windows.Forms.CheckBox
        Me.txtJobDestination = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.uscWhereBackup = New UniverseSimpleContainer
        Me.tabJobWhereTransfer = New System.Windows.Forms.TabPage
        Me.cboOffsiteConnectType = New System.Windows.Forms.ComboBox
        Me.tbcWhereStations = New System.Windows.Forms.TabControl
        Me.tabWhereDataCenters = New System.Windows.Forms.TabPage
        Me.lvwTransfersDataCenters = New System.Windows.Forms.ListView
        Me.colTransferDCcompanyName = New System.Windows.Forms.ColumnHeader
        Me.colTransferDCname = New System.Windows.Forms.ColumnHeader
        Me.colTransferDCipAddress = New System.Windows.Forms.ColumnHeader
        Me.colTransferDCport = New System.Windows.Forms.ColumnHeader
        Me.tabWhereMyStations = New System.Windows.Forms.TabPage
        Me.lvwTransferMyStations = New System.Windows.Forms.ListView
        Me.colTransferMyStationsName = New System.Windows.Forms.ColumnHeader
        Me.colTransferMyStationsExternalIP = New System.Windows.Forms.ColumnHeader
        Me.colTransferMyStationsPort = New System.Windows.Forms.ColumnHeader
        Me.colTransferMyStationsLocalIP = New System.Windows.Forms.ColumnHeader
        Me.colTransferMyStationsLicenseType = New System.Windows.Forms.ColumnHeader
        Me.colTransferMyStationsMonitored = New System.Windows.Forms.ColumnHeader
        Me.colTransferMyStationsReceiveEnabled = New System.Windows.Forms.ColumnHeader
        Me.colTransferMyStationsFreeSpace = New System.Windows.Forms.ColumnHeader
        Me.colTransferMyStationsAlternateIP = New System.Windows.Forms.ColumnHeader
        Me.Label82 = New System.Windows.Forms.Label
        Me.lblJobCurrentSelectedRemoteStation = New System.Windows.Forms.Label
        Me.Label103 = New System.Windows.Forms.Label
        Me.upbWhereRefresh = New UniversePictureButton3
        Me.upbWhereTestConnection = New UniversePictureButton3
        Me.uscWhereTransfer = New UniverseSimpleContainer
        Me.tabJobOutput = New System.Windows.Forms.TabPage
        Me.chkOutputShowPassword = New System.Windows.Forms.CheckBox
        Me.txtOutputPassword = New System.Windows.Forms.TextBox
        Me.lblOutputPassword = New System.Windows.Forms.Label
        Me.cboOutputEncryption = New System.Windows.Forms.ComboBox
        Me.lblOutputEncryption = New System.Windows.Forms.Label
        Me.cboOutputCompression = New System.Windows.Forms.ComboBox
        Me.lblOutputCompression = New System.Windows.Forms.Label
        Me.cboOutputType = New System.Windows.Forms.ComboBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.uscOutput = New UniverseSimpleContainer
        Me.tabJobSchedule = New System.Windows.Forms.TabPage
        Me.optScheduleAfterBackup = New System.Windows.Forms.RadioButton
        Me.txtScheduleNextRun = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.optScheduleDaily = New System.Windows.Forms.RadioButton
        Me.chkMonday = New System.Windows.Forms.CheckBox
        Me.chkTuesday = New System.Windows.Forms.CheckBox
        Me.chkWednesday = New System.Windows.Forms.CheckBox
        Me.chkSaturday = New System.Windows.Forms.CheckBox
        Me.chkFriday = New System.Windows.Forms.CheckBox
        Me.chkThursday = New System.Windows.Forms.CheckBox
        Me.chkSunday = New System.Windows.Forms.CheckBox
        Me.lblScheduleHourly = New System.Windows.Forms.Label
        Me.nudScheduleHours = New System.Windows.Forms.NumericUpDown
        Me.optScheduleNone = New System.Windows.Forms.RadioButton
        Me.dtpScheduleTime = New System.Windows.Forms.DateTimePicker
        Me.lblScheduleTime = New System.Windows.Forms.Label
        Me.cboScheduleMonthDay = New System.Windows.Forms.ComboBox
        Me.cboScheduleWeekDay = New System.Windows.Forms.ComboBox
        Me.optScheduleMonthly = New System.Windows.Forms.RadioButton
        Me.optScheduleWeekly = New System.Windows.Forms.RadioButton
        Me.optScheduleEveryWeekday = New System.Windows.Forms.RadioButton
        Me.optScheduleHourly = New System.Windows.Forms.RadioButton
        Me.optScheduleEveryDay = New System.Windows.Forms.RadioButton
        Me.uscSchedule = New UniverseSimpleContainer
        Me.tabJobPurge = New System.Windows.Forms.TabPage
        Me.Label41 = New System.Windows.Forms.Label
        Me.nudSimplePurgeCount = New System.Windows.Forms.NumericUpDown
        Me.nudSimplePurgeDays = New System.Windows.Forms.NumericUpDown
        Me.lblSimplePurgeDays = New System.Windows.Forms.Label
        Me.optSimplePurgeCount = New System.Windows.Forms.RadioButton
        Me.optSimplePurgeDays = New System.Windows.Forms.RadioButton
        Me.optSimplePurgeDont = New System.Windows.Forms.RadioButton
        Me.uscPurge = New UniverseSimpleContainer
        Me.tabJobPowerOptions = New System.Windows.Forms.TabPage
        Me.optSimplePowerShutdown = New System.Windows.Forms.RadioButton
        Me.optSimplePowerHibernate = New System.Windows.Forms.RadioButton
        Me.optSimplePowerLock = New System.Windows.Forms.RadioButton
        Me.optSimplePowerLogoff = New System.Windows.Forms.RadioButton
        Me.optSimplePowerSleep = New System.Windows.Forms.RadioButton
        Me.optSimplePowerNothing = New System.Windows.Forms.RadioButton
        Me.uscPowerOptions = New UniverseSimpleContainer
        Me.tabJobSettings = New System.Windows.Forms.TabPage
        Me.upbExtraExcludeRules = New UniversePictureButton3
        Me.txtExtraExcludeRules = New System.Windows.Forms.TextBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.txtExtraCommands = New System.Windows.Forms.TextBox
        Me.Label81 = New System.Windows.Forms.Label
        Me.cboExtraProcessorPriority = New System.Windows.Forms.ComboBox
        Me.Label80 = New System.Windows.Forms.Label
        Me.cboExtraVerification = New System.Windows.Forms.ComboBox
        Me.lblExtraVerification = New System.Windows.Forms.Label
        Me.upbExtraEditCommands = New UniversePictureButton3
        Me.uscExtraSettings = New UniverseSimpleContainer
        Me.tabJobConfirm = New System.Windows.Forms.TabPage
        Me.rtbSimpleConfirmMessage = New System.Windows.Forms.RichTextBox
        Me.lnkSimpleConfirmChangeMonitoringState = New System.Windows.Forms.LinkLabel
        Me.lblSimpleConfirmMonitoringState = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.upbJobConfirmBack = New UniversePictureButton3
        Me.upbJobSave = New UniversePictureButton3
        Me.uscConfirm = New UniverseSimpleContainer
        Me.tabJobDone = New System.Windows.Forms.TabPage
        Me.upbSimpleWhatNowRun = New UniversePictureButton3
        Me.upbSimpleWhatNowDone = New UniversePictureButton3
        Me.upbSimpleWhatNowCreateAnother = New UniversePictureButton3
        Me.uscWhatNow = New UniverseSimpleContainer
        Me.tabRemotelyAccessed = New System.Windows.Forms.TabPage
        Me.upbRemoteAccessTakeControlBack = New UniversePictureButton3
        Me.rtbRemotelyAccessedMsg = New System.Windows.Forms.RichTextBox
        Me.tabRestoreType = New System.Windows.Forms.TabPage
        Me.upbRestoreBackup = New UniversePictureButton3
        Me.upbRestoreVersion = New UniversePictureButton3
        Me.uscRestoreType = New UniverseSimpleContainer
        Me.tabRestoreStart = New System.Windows.Forms.TabPage
        Me.dgvRestoreChooseBackup = New System.Windows.Forms.DataGridView
        Me.Label7 = New System.Windows.Forms.Label
        Me.grpRestoreStats = New System.Windows.Forms.GroupBox
        Me.txtRestoreBackupDestination = New System.Windows.Forms.TextBox
        Me.Label86 = New System.Windows.Forms.Label
        Me.txtRestoreBackupType = New System.Windows.Forms.TextBox
        Me.Label91 = New System.Windows.Forms.Label
        Me.cboRestoreChooseJob = New System.Windows.Forms.ComboBox
        Me.Label92 = New System.Windows.Forms.Label
        Me.rtbStartRestoreMessage = New System.Windows.Forms.RichTextBox
        Me.uscRestoreChoose = New UniverseSimpleContainer
        Me.tabRestoreWhat = New System.Windows.Forms.TabPage
        Me.cboRestoreWhatShowType = New System.Windows.Forms.ComboBox
        Me.tbcRestoreWhat = New System.Windows.Forms.TabControl
        Me.tabRestoreWhatFiles = New System.Windows.Forms.TabPage
        Me.lnkWhatToRestoreExpandCollapse = New System.Windows.Forms.LinkLabel
        Me.ufiRestoreFiles = New UniverseFileIndexViewer
        Me.txtRestoreWhatFileSize = New System.Windows.Forms.TextBox
        Me.txtRestoreWhatFileCount = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.tabRestoreWhatDatabases = New System.Windows.Forms.TabPage
        Me.udiRestoreDBs = New UniverseDatabaseIndexViewer
        Me.uscRestoreWhat = New UniverseSimpleContainer
        Me.tabRestoreWhere = New System.Windows.Forms.TabPage
        Me.tbcRestoreWhere = New System.Windows.Forms.TabControl
        Me.tabRestoreWhereFiles = New System.Windows.Forms.TabPage
        Me.upbRestoreWhereBrowse = New UniversePictureButton3
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.optRestoreNoOverwrite = New System.Windows.Forms.RadioButton
        Me.optRestoreOnlyNewer = New System.Windows.Forms.RadioButton
        Me.optRestoreAllFiles = New System.Windows.Forms.RadioButton
        Me.txtRestoreAlternateLocation = New System.Windows.Forms.TextBox
        Me.optRestoreToAlternateLocation = New System.Windows.Forms.RadioButton
        Me.optRestoreToOriginalLocation = New System.Windows.Forms.RadioButton
        Me.tabRestoreWhereDBs = New System.Windows.Forms.TabPage
        Me.cboRestoreDatabaseServer = New System.Windows.Forms.ComboBox
        Me.lnkRestoreWhereAssignDatabase = New System.Windows.Forms.LinkLabel
        Me.lnkRestoreWherePassword = New System.Windows.Forms.LinkLabel
        Me.lnkRestoreWhereUserName = New System.Windows.Forms.LinkLabel
        Me.lnkRestoreChooseServer = New System.Windows.Forms.LinkLabel
        Me.lvwRestoreDatabase = New System.Windows.Forms.ListView
        Me.colRestoreDatabaseSource = New System.Windows.Forms.ColumnHeader
        Me.colRestoreDatabaseDestination = New System.Windows.Forms.ColumnHeader
        Me.cmsRestoreDatabases = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.optRestoreSQLAuthentication = New System.Windows.Forms.RadioButton
        Me.optRestoreDBWindowsAuthentication = New System.Windows.Forms.RadioButton
        Me.txtRestoreSQLPassword = New System.Windows.Forms.TextBox
        Me.txtRestoreSQLUsername = New System.Windows.Forms.TextBox
        Me.lnkRestoreDBServerConnect = New System.Windows.Forms.LinkLabel
        Me.uscRestoreWhere = New UniverseSimpleContainer
        Me.tabRestoreVersion = New System.Windows.Forms.TabPage
        Me.upbVersionRestore = New UniversePictureButton3
        Me.txtVersionRestoreFileSize = New System.Windows.Forms.TextBox
        Me.Label117 = New System.Windows.Forms.Label
        Me.txtVersionRestoreVersions = New System.Windows.Forms.TextBox
        Me.Label118 = New System.Windows.Forms.Label
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.txtVersionRestoreLocation = New System.Windows.Forms.TextBox
        Me.Label121 = New System.Windows.Forms.Label
        Me.txtVersionRestoreFileCount = New System.Windows.Forms.TextBox
        Me.Label120 = New System.Windows.Forms.Label
        Me.txtVersionRestoreLastRan = New System.Windows.Forms.TextBox
        Me.Label119 = New System.Windows.Forms.Label
        Me.btnVersionRestoreExpandCollapse = New System.Windows.Forms.Button
        Me.txtVersionRestoreStatus = New System.Windows.Forms.TextBox
        Me.Label116 = New System.Windows.Forms.Label
        Me.Label114 = New System.Windows.Forms.Label
        Me.Label115 = New System.Windows.Forms.Label
        Me.txtVersionRestoreLastBackup = New System.Windows.Forms.TextBox
        Me.cboRestoreVersionJob = New System.Windows.Forms.ComboBox
        Me.upbOffsiteClose = New UniversePictureButton3
        Me.uofVersions = New UniverseOffsiteFileViewer
        Me.cmsOffsite = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiOffsiteRestoreOriginal = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiOffsiteRestoreAlternate = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiOffsiteRestorePreviousVersion = New System.Windows.Forms.ToolStripMenuItem
        Me.uscVersionRestore = New UniverseSimpleContainer
        Me.tabRunNow = New System.Windows.Forms.TabPage
        Me.lnkExecuteNowPerformanceMessage = New System.Windows.Forms.LinkLabel
        Me.cboRunNowJobName = New System.Windows.Forms.ComboBox
        Me.txtExecuteNowDatabasesProcessed = New System.Windows.Forms.TextBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.txtRunNowAmountLeftToProcess = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.txtRunNowFilesLeftToProcess = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.lnkExecuteNowHelp = New System.Windows.Forms.LinkLabel
        Me.txtRunNowErrors = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.txtExecuteNowCompressionRatio = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.txtRunNowTimeElapsed = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox15 = New System.Windows.Forms.GroupBox
        Me.upbRunNowSummary = New UniversePictureButton3
        Me.upbRunNowStop = New UniversePictureButton3
        Me.upbRunNowStart = New UniversePictureButton3
        Me.upbRunNowPause = New UniversePictureButton3
        Me.upbRunNowRefresh = New UniversePictureButton3
        Me.upbRunNowClose = New UniversePictureButton3
        Me.txtExecuteNowDestination = New System.Windows.Forms.TextBox
        Me.lblExecuteNowDestination = New System.Windows.Forms.Label
        Me.Label67 = New System.Windows.Forms.Label
        Me.Label65 = New System.Windows.Forms.Label
        Me.pbrRunNowFile = New System.Windows.Forms.ProgressBar
        Me.txtRunNowTransferRate = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtExecuteNowFilesVerifiedFailed = New System.Windows.Forms.TextBox
        Me.Label53 = New System.Windows.Forms.Label
        Me.txtExecuteNowFilesVerified = New System.Windows.Forms.TextBox
        Me.Label52 = New System.Windows.Forms.Label
        Me.txtRunNowState = New System.Windows.Forms.TextBox
        Me.Label49 = New System.Windows.Forms.Label
        Me.txtRunNowTotalFileSize = New System.Windows.Forms.TextBox
        Me.lblTotalFileSize = New System.Windows.Forms.Label
        Me.txtRunNowFilesSkipped = New System.Windows.Forms.TextBox
        Me.Label47 = New System.Windows.Forms.Label
        Me.txtRunNowFilesProcessed = New System.Windows.Forms.TextBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.txtRunNowEstimatedTimeRemaining = New System.Windows.Forms.TextBox
        Me.Label45 = New System.Windows.Forms.Label
        Me.txtRunNowCurrentlyProcessing = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.txtRunNowTotalFiles = New System.Windows.Forms.TextBox
        Me.lbl = New System.Windows.Forms.Label
        Me.txtRunNowStartTime = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.lblExecuteNowJobName = New System.Windows.Forms.Label
        Me.pbrRunNowOverall = New System.Windows.Forms.ProgressBar
        Me.stsWizard = New System.Windows.Forms.StatusStrip
        Me.tsslServerConnectionStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.tsslListener = New System.Windows.Forms.ToolStripStatusLabel
        Me.tspbReceiveProgress = New System.Windows.Forms.ToolStripProgressBar
        Me.tsslSpeed = New System.Windows.Forms.ToolStripStatusLabel
        Me.tspbSendProgress = New System.Windows.Forms.ToolStripProgressBar
        Me.tsslUpdateStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.ntiTrayIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.cmsTrayIcon = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiTrayOpenION = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiTrayCloseION = New System.Windows.Forms.ToolStripMenuItem
        Me.tss1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiTraySettings = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiTrayRunBackup = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiTrayRestart = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiTrayShutdown = New System.Windows.Forms.ToolStripMenuItem
        Me.picLogo = New System.Windows.Forms.PictureBox
        Me.totWizard = New System.Windows.Forms.ToolTip(Me.components)
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.Label48 = New System.Windows.Forms.Label
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel
        Me.Label50 = New System.Windows.Forms.Label
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.pbrDownloadingUpdate = New System.Windows.Forms.ProgressBar
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.ListView2 = New System.Windows.Forms.ListView
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader9 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader10 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader11 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader12 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader13 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader14 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader15 = New System.Windows.Forms.ColumnHeader
        Me.GroupBox19 = New System.Windows.Forms.GroupBox
        Me.ListView3 = New System.Windows.Forms.ListView
        Me.ColumnHeader16 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader17 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader18 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader19 = New System.Windows.Forms.ColumnHeader
        Me.GroupBox24 = New System.Windows.Forms.GroupBox
        Me.ListView4 = New System.Windows.Forms.ListView
        Me.ColumnHeader20 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader21 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader22 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader23 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader24 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader25 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader26 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader27 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader28 = New System.Windows.Forms.ColumnHeader
        Me.upbUpdateAvailable = New UniversePictureButton3
        Me.mnuWizard.SuspendLayout()
        Me.tbcIO.SuspendLayout()
        Me.tabRegistration.SuspendLayout()
        Me.tbcRegistration.SuspendLayout()
        Me.tabRegistrationStep1.SuspendLayout()
        Me.tabRegistrationStep2.SuspendLayout()
        Me.tabRegistrationStep3.SuspendLayout()
        CType(Me.picWelcomeIONGuy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLicensing.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.tabSettings.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.tbcGlobalSettings.SuspendLayout()
        Me.tabGSGeneral.SuspendLayout()
        Me.GroupBox22.SuspendLayout()
        Me.GroupBox18.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        Me.tabGSExcludeRules.SuspendLayout()
        Me.grpGER.SuspendLayout()
        Me.tabGSBandwidth.SuspendLayout()
        Me.GroupBox23.SuspendLayout()
        Me.grpThrottleSchedule.SuspendLayout()
        Me.GroupBox26.SuspendLayout()
        Me.GroupBox25.SuspendLayout()
        CType(Me.nudGSThrottleSendLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabGSRemoteAccess.SuspendLayout()
        Me.grpSettingsRemoteAccessPromptOptions.SuspendLayout()
        CType(Me.nudSettingsRemoteAccessPromptSeconds, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsRemoteAccess.SuspendLayout()
        Me.tabGSAdvanced.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        CType(Me.nudSettingsFileCopyBuffer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSettingsDBTimeout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSettingsReceiveBufferSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSettingsSendBufferSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSettingsChunkSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSettingsCommTimeout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSavedJobs.SuspendLayout()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSavedJobs.SuspendLayout()
        Me.tabJobHistory.SuspendLayout()
        Me.GroupBox21.SuspendLayout()
        CType(Me.dgvJobHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsOpHistory.SuspendLayout()
        Me.tabStations.SuspendLayout()
        Me.spcMonitor.Panel1.SuspendLayout()
        Me.spcMonitor.Panel2.SuspendLayout()
        Me.spcMonitor.SuspendLayout()
        Me.spcStations.Panel1.SuspendLayout()
        Me.spcStations.Panel2.SuspendLayout()
        Me.spcStations.SuspendLayout()
        Me.grpMonitorAllStations.SuspendLayout()
        Me.cmsStations.SuspendLayout()
        Me.grpStationsDataCenters.SuspendLayout()
        Me.grpMonitorActiveConnections.SuspendLayout()
        Me.lnkMonitorWhatIsAlternateIP.SuspendLayout()
        Me.tabIncomingTransfers.SuspendLayout()
        Me.tbcIncomingTransfers.SuspendLayout()
        Me.tabIncomingTransfersStatus.SuspendLayout()
        Me.grpIncomingTransferSettings.SuspendLayout()
        Me.grpSettingsTransferNaming.SuspendLayout()
        Me.tabIncomingTransfersCurrentActivity.SuspendLayout()
        Me.grpMonJobInfo.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.tabMonitoring.SuspendLayout()
        Me.tbcMonitoring.SuspendLayout()
        Me.tabMonitoringEmail.SuspendLayout()
        Me.tbcEmailNotification.SuspendLayout()
        Me.tabEmailNotificationPreferences.SuspendLayout()
        Me.grpEmailNotificationSendPreferences.SuspendLayout()
        CType(Me.nudGSEmailInactivity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabEmailNotificationList.SuspendLayout()
        Me.grpEmailNotficationAddresses.SuspendLayout()
        Me.tabMonitoringPhone.SuspendLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picION, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMonitoringWeb.SuspendLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabWelcome.SuspendLayout()
        Me.pnlWelcome.SuspendLayout()
        Me.spcWelcome.Panel1.SuspendLayout()
        Me.spcWelcome.Panel2.SuspendLayout()
        Me.spcWelcome.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabJobTypeOfBackup.SuspendLayout()
        Me.tabJobName.SuspendLayout()
        Me.tabJobBackupType.SuspendLayout()
        Me.tabJobView.SuspendLayout()
        Me.grpSimpleEdit.SuspendLayout()
        Me.tabJobWhat.SuspendLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbcJobWhat.SuspendLayout()
        Me.tabWhatCommon.SuspendLayout()
        Me.tabWhatChooseFiles.SuspendLayout()
        Me.tabWhatOutlook.SuspendLayout()
        Me.tabWhatSQLServer.SuspendLayout()
        Me.grpSQLServer.SuspendLayout()
        Me.tabWhatExchange.SuspendLayout()
        Me.grpExchange.SuspendLayout()
        Me.tabJobWhereBackup.SuspendLayout()
        Me.tabJobWhereTransfer.SuspendLayout()
        Me.tbcWhereStations.SuspendLayout()
        Me.tabWhereDataCenters.SuspendLayout()
        Me.tabWhereMyStations.SuspendLayout()
        Me.tabJobOutput.SuspendLayout()
        Me.tabJobSchedule.SuspendLayout()
        CType(Me.nudScheduleHours, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabJobPurge.SuspendLayout()
        CType(Me.nudSimplePurgeCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSimplePurgeDays, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabJobPowerOptions.SuspendLayout()
        Me.tabJobSettings.SuspendLayout()
        Me.tabJobConfirm.SuspendLayout()
        Me.tabJobDone.SuspendLayout()
        Me.tabRemotelyAccessed.SuspendLayout()
        Me.tabRestoreType.SuspendLayout()

        Call InitializeComponentPart2()
        Call InitializeComponentPart3()
        Call InitializeComponentPart4()
        Call InitializeComponentPart5()
        Call InitializeComponentPart6()
        Call InitializeComponentPart7()
        Call InitializeComponentPart8()
        Call InitializeComponentPart9()
        Call InitializeComponentPart10()
        Call InitializeComponentPart11()

    End Sub

End Class
