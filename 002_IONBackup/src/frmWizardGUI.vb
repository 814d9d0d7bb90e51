' Declares the state of a Windows Forms form: the controls behind its job, restore, monitoring,
' incoming-transfer and settings pages, the fixed text used for output naming conventions and
' combo box choices, and references to helper forms, settings objects and the job type currently
' shown. Every control field is declared WithEvents, so a handler in the class whose Handles
' clause names the field is attached to whatever control is assigned to it, and is moved to a new
' control if the field is reassigned. The naming constants are built at compile time from a token
' prefix such as "[Job Name]" followed by one of six date formats declared further down. The
' option constants are plain display text, so changing their wording changes what the user sees.
Imports System.Windows.Forms
Imports System.IO
Imports System.Data
Imports System.Data.OleDb
Imports System.ServiceProcess
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports ION_Backup.ION_Logging
Imports System.Math
Imports System.Management

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmWizardGUI
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Like every control field here, this is Friend rather than Private, so code anywhere in the
    ''' same assembly can read or change these menu items, not only this form. Each field stays
    ''' Nothing until a control is assigned to it.
    ''' </summary>
    Friend WithEvents OnlineHelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FAQsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' A TabPage shows only while it is its TabControl's SelectedTab. Values set from code on
    ''' another page of tbcGlobalSettings change silently and are seen only when that tab is chosen.
    ''' </summary>
    Friend WithEvents tbcGlobalSettings As System.Windows.Forms.TabControl
    Friend WithEvents tabGSExcludeRules As System.Windows.Forms.TabPage
    Friend WithEvents grpGER As System.Windows.Forms.GroupBox
    Friend WithEvents btnGlobalExcludeRuleRemove As System.Windows.Forms.Button
    ''' <summary>
    ''' A ListViewItem's text and sub-items line up with the list's Columns collection by index. The
    ''' order in which colRule, colValue and colDescription are declared here does not decide column
    ''' position.
    ''' </summary>
    Friend WithEvents lvwGlobalExcludeRules As System.Windows.Forms.ListView
    Friend WithEvents colRule As System.Windows.Forms.ColumnHeader
    Friend WithEvents colValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDescription As System.Windows.Forms.ColumnHeader
    Friend WithEvents tsmiFileShutdown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PurchaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tabSavedJobs As System.Windows.Forms.TabPage
    Friend WithEvents rtbSavedJobsMessage As System.Windows.Forms.RichTextBox
    Friend WithEvents tsmiSendErrorLogsToUP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents lnkMonitorAlternateIP As System.Windows.Forms.LinkLabel
    ''' <summary>
    ''' A ContextMenuStrip opens only over controls whose ContextMenuStrip property is set to it, so
    ''' one menu such as cmsStations can be shared by several lists.
    ''' </summary>
    Friend WithEvents cmsStations As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiStationsAlternateIP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tabGSAdvanced As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    ''' <summary>
    ''' These NumericUpDown controls hold a Decimal Value bounded by Minimum and Maximum. Assigning
    ''' an out-of-range Value from code throws ArgumentOutOfRangeException, so a stored buffer size,
    ''' chunk size or timeout has to be clamped before it is loaded into them.
    ''' </summary>
    Friend WithEvents nudSettingsReceiveBufferSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents nudSettingsSendBufferSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents nudSettingsChunkSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents nudSettingsCommTimeout As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' These text boxes belong to the thread that created the form. Elapsed and remaining times
    ''' computed on another thread must reach them through Invoke or BeginInvoke.
    ''' </summary>
    Friend WithEvents txtRunNowTimeElapsed As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtRunNowEstimatedTimeRemaining As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    ''' <summary>
    ''' Setting SelectedIndex or SelectedItem from code raises SelectedIndexChanged just as a user's
    ''' pick does. Any handler on cboJobHistMode therefore also runs while the form fills the combo,
    ''' not only on user choices.
    ''' </summary>
    Friend WithEvents cboJobHistMode As System.Windows.Forms.ComboBox
    Friend WithEvents dgvJobHistory As System.Windows.Forms.DataGridView
    Friend WithEvents cmsOpHistory As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiOpHistoryView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiOpHistoryDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiCheckForUpdates As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiStationsTestConnection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' A TabPage removed from its TabControl's TabPages collection is not disposed and stays in its
    ''' field. The restore pages can be added back later with their child controls and values
    ''' intact.
    ''' </summary>
    Friend WithEvents tabRestoreWhat As System.Windows.Forms.TabPage
    Friend WithEvents tabRestoreWhere As System.Windows.Forms.TabPage
    Friend WithEvents tabRestoreStart As System.Windows.Forms.TabPage
    Friend WithEvents tsmiSendSuggestionOrComment As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents txtExecuteNowCompressionRatio As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    ''' <summary>
    ''' This field uses the program's own UniversePictureButton3 type rather than a Windows Forms
    ''' Button. WithEvents exposes whatever events that type declares to Handles clauses in this
    ''' class.
    ''' </summary>
    Friend WithEvents upbWelcomeJobsAreRunning As UniversePictureButton3
    Friend WithEvents upbWelcomeIONisReceivingFiles As UniversePictureButton3
    Friend WithEvents tsmiFileRestartION As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiFileRestartClientOnly As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFileMinimizeToTray As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiSendSupportRequest As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents upbSimpleWhatNowRun As UniversePictureButton3
    Friend WithEvents rtbSimpleConfirmMessage As System.Windows.Forms.RichTextBox
    ''' <summary>
    ''' dtpScheduleTime's Value is always a full DateTime, even when only a time is shown. Assigning
    ''' a Value outside MinDate to MaxDate throws ArgumentOutOfRangeException.
    ''' </summary>
    Friend WithEvents dtpScheduleTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblScheduleTime As System.Windows.Forms.Label
    Friend WithEvents tabJobTypeOfBackup As System.Windows.Forms.TabPage
    Friend WithEvents uscTypeOfBackup As UniverseSimpleContainer
    Friend WithEvents upbBackupTypeOffsite As UniversePictureButton3
    Friend WithEvents upbBackupTypeLocal As UniversePictureButton3
    ''' <summary>
    ''' RadioButtons with AutoCheck on clear one another only when they share the same parent
    ''' container. optScheduleNone, optScheduleHourly and optScheduleAfterBackup behave as one
    ''' choice only while they sit in one container.
    ''' </summary>
    Friend WithEvents optScheduleNone As System.Windows.Forms.RadioButton
    Friend WithEvents optScheduleHourly As System.Windows.Forms.RadioButton
    Friend WithEvents lblScheduleHourly As System.Windows.Forms.Label
    ''' <summary>
    ''' nudScheduleHours.Value is a Decimal. If DecimalPlaces is ever raised above zero, CInt rounds
    ''' halves to even: 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Friend WithEvents nudScheduleHours As System.Windows.Forms.NumericUpDown
    Friend WithEvents upbUpdateAvailable As UniversePictureButton3
    ''' <summary>
    ''' The remote-station label on this page is an ordinary Label. Its text is whatever code last
    ''' assigned, with no link to any list selection unless a handler copies it across.
    ''' </summary>
    Friend WithEvents tabJobWhereTransfer As System.Windows.Forms.TabPage
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents lblJobCurrentSelectedRemoteStation As System.Windows.Forms.Label
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents uscWhereTransfer As UniverseSimpleContainer
    ''' <summary>
    ''' The edit group's text boxes mirror the fields of the saved-jobs group further down: type,
    ''' last run, next run, schedule and destination. Each displays text only, so values shown here
    ''' are not read back as data unless code parses them.
    ''' </summary>
    Friend WithEvents cboEditSelectBackup As System.Windows.Forms.ComboBox
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents grpSimpleEdit As System.Windows.Forms.GroupBox
    Friend WithEvents txtEditDestination As System.Windows.Forms.TextBox
    Friend WithEvents Label107 As System.Windows.Forms.Label
    Friend WithEvents txtEditSchedule As System.Windows.Forms.TextBox
    Friend WithEvents Label106 As System.Windows.Forms.Label
    Friend WithEvents txtEditNextRun As System.Windows.Forms.TextBox
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents txtEditLastRun As System.Windows.Forms.TextBox
    Friend WithEvents Label104 As System.Windows.Forms.Label
    Friend WithEvents txtEditType As System.Windows.Forms.TextBox
    Friend WithEvents Label102 As System.Windows.Forms.Label
    ''' <summary>
    ''' The three monitoring buttons match the three pages of tbcMonitoring by name: phone, email
    ''' and web. Setting SelectedTab or SelectedIndex from code raises the TabControl's
    ''' SelectedIndexChanged just like a user click.
    ''' </summary>
    Friend WithEvents tabMonitoring As System.Windows.Forms.TabPage
    Friend WithEvents upbMonitoringEmail As UniversePictureButton3
    Friend WithEvents upbMonitoringPhone As UniversePictureButton3
    Friend WithEvents tbcMonitoring As System.Windows.Forms.TabControl
    Friend WithEvents tabMonitoringPhone As System.Windows.Forms.TabPage
    Friend WithEvents tabMonitoringEmail As System.Windows.Forms.TabPage
    Friend WithEvents tabMonitoringWeb As System.Windows.Forms.TabPage
    Friend WithEvents upbMonitoringWeb As UniversePictureButton3
    ''' <summary>
    ''' CheckBox.CheckedChanged fires whenever Checked changes, including when code loads a saved
    ''' value. A handler on chkEmailNotificationEnable runs during loading too.
    ''' </summary>
    Friend WithEvents tbcEmailNotification As System.Windows.Forms.TabControl
    Friend WithEvents tabEmailNotificationList As System.Windows.Forms.TabPage
    Friend WithEvents tabEmailNotificationPreferences As System.Windows.Forms.TabPage
    Friend WithEvents chkEmailNotificationEnable As System.Windows.Forms.CheckBox
    Friend WithEvents lnkGSNotificationSample As System.Windows.Forms.LinkLabel
    Friend WithEvents Label16 As System.Windows.Forms.Label
    ''' <summary>
    ''' Each incoming-transfer status field is a TextBox. Sizes, counts, rates and times must be
    ''' formatted into strings before assignment, and parsed again if read back as numbers.
    ''' </summary>
    Friend WithEvents txtIncomingTransferStartTime As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtIncomingTransferDestination As System.Windows.Forms.TextBox
    Friend WithEvents Label93 As System.Windows.Forms.Label
    ''' <summary>
    ''' A ProgressBar's Value must lie between Minimum and Maximum, or assignment throws. A
    ''' percentage should be clamped first, and a zero expected size must be handled before
    ''' dividing. For example, 750 of 1000 bytes gives 75 against a Maximum of 100.
    ''' </summary>
    Friend WithEvents pbrIncomingTransferFileProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents txtIncomingTransferTimeElapsed As System.Windows.Forms.TextBox
    Friend WithEvents lblMonTimeElapsed As System.Windows.Forms.Label
    Friend WithEvents pbrIncomingTransferJobProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents txtIncomingTransferSizeReceived As System.Windows.Forms.TextBox
    Friend WithEvents lblMonSizeReceived As System.Windows.Forms.Label
    Friend WithEvents txtIncomingTransferSizeExpected As System.Windows.Forms.TextBox
    Friend WithEvents lblMonSizeExpected As System.Windows.Forms.Label
    Friend WithEvents txtIncomingTransferETA As System.Windows.Forms.TextBox
    Friend WithEvents lblMonETA As System.Windows.Forms.Label
    Friend WithEvents txtIncomingTransferTransferRate As System.Windows.Forms.TextBox
    Friend WithEvents lblMonJobTransferRate As System.Windows.Forms.Label
    Friend WithEvents txtIncomingTransferFilesExpected As System.Windows.Forms.TextBox
    Friend WithEvents lblMonFilesExpected As System.Windows.Forms.Label
    Friend WithEvents txtIncomingTransferFilesReceived As System.Windows.Forms.TextBox
    Friend WithEvents lblMonFilesReceived As System.Windows.Forms.Label
    Friend WithEvents txtIncomingTransferJobName As System.Windows.Forms.TextBox
    Friend WithEvents lblMonJobName As System.Windows.Forms.Label
    Friend WithEvents txtIncomingTransferPort As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents txtIncomingTransferCurrentStatus As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents grpIncomingTransferSettings As System.Windows.Forms.GroupBox
    Friend WithEvents grpSettingsTransferNaming As System.Windows.Forms.GroupBox
    Friend WithEvents Label100 As System.Windows.Forms.Label
    ''' <summary>
    ''' A TreeView shows only the nodes in its Nodes collection. Rebuilding an example tree without
    ''' clearing Nodes first leaves the old branches beside the new ones.
    ''' </summary>
    Friend WithEvents tvwIncomingTransferExample As System.Windows.Forms.TreeView
    Friend WithEvents Label99 As System.Windows.Forms.Label
    Friend WithEvents Label108 As System.Windows.Forms.Label
    Friend WithEvents Label109 As System.Windows.Forms.Label
    Friend WithEvents Label110 As System.Windows.Forms.Label
    Friend WithEvents Label111 As System.Windows.Forms.Label
    Friend WithEvents Label112 As System.Windows.Forms.Label
    Friend WithEvents Label113 As System.Windows.Forms.Label
    ''' <summary>
    ''' A LinkLabel reports clicks on its link area through LinkClicked. A handler for
    ''' lnkIncomingTransferSizeFormat has to handle that event, not Click, to respond only to the
    ''' link.
    ''' </summary>
    Friend WithEvents lnkIncomingTransferSizeFormat As System.Windows.Forms.LinkLabel
    Friend WithEvents txtIncomingTransferFreeDiskSpace As System.Windows.Forms.TextBox
    Friend WithEvents txtIncomingTransferUsedAllocatedSpace As System.Windows.Forms.TextBox
    Friend WithEvents txtIncomingTransferPath As System.Windows.Forms.TextBox
    Friend WithEvents Label98 As System.Windows.Forms.Label
    Friend WithEvents txtIncomingTransferUserDiskSpace As System.Windows.Forms.TextBox
    Friend WithEvents Label96 As System.Windows.Forms.Label
    Friend WithEvents txtIncomingTransferAllocatedSpace As System.Windows.Forms.TextBox
    ''' <summary>
    ''' If text from txtIncomingTransferDateFormat is used as a .NET custom date format, letters
    ''' such as M, d, y, h, H, m, s and t are format codes. Characters like the underscore and "@"
    ''' are copied as written.
    ''' </summary>
    Friend WithEvents txtIncomingTransferDateFormat As System.Windows.Forms.TextBox
    Friend WithEvents txtIncomingTransferThirdFolder As System.Windows.Forms.TextBox
    Friend WithEvents txtIncomingTransferSecondFolder As System.Windows.Forms.TextBox
    Friend WithEvents txtIncomingTransferFirstFolder As System.Windows.Forms.TextBox
    ''' <summary>
    ''' This restore page pairs a job combo with the program's UniverseOffsiteFileViewer and the
    ''' file detail boxes below. Nothing here ties them together except handlers that name these
    ''' fields.
    ''' </summary>
    Friend WithEvents tabRestoreVersion As System.Windows.Forms.TabPage
    Friend WithEvents uscVersionRestore As UniverseSimpleContainer
    Friend WithEvents Label114 As System.Windows.Forms.Label
    Friend WithEvents cboRestoreVersionJob As System.Windows.Forms.ComboBox
    Friend WithEvents uofVersions As UniverseOffsiteFileViewer
    Friend WithEvents upbWelcomeOffsite As UniversePictureButton3
    Friend WithEvents upbWelcomeMonitoring As UniversePictureButton3
    ''' <summary>
    ''' pbrDownloadingUpdate follows the same ProgressBar range rule. A download whose total size is
    ''' unknown or zero cannot be turned into a Value without a guard.
    ''' </summary>
    Friend WithEvents pbrDownloadingUpdate As System.Windows.Forms.ProgressBar
    Friend WithEvents txtVersionRestoreFileSize As System.Windows.Forms.TextBox
    Friend WithEvents Label117 As System.Windows.Forms.Label
    Friend WithEvents txtVersionRestoreVersions As System.Windows.Forms.TextBox
    Friend WithEvents Label118 As System.Windows.Forms.Label
    Friend WithEvents txtVersionRestoreStatus As System.Windows.Forms.TextBox
    Friend WithEvents Label116 As System.Windows.Forms.Label
    Friend WithEvents txtVersionRestoreLastBackup As System.Windows.Forms.TextBox
    Friend WithEvents Label115 As System.Windows.Forms.Label
    ''' <summary>
    ''' A plain Windows Forms Button sits among the program's picture buttons. Its Click event, not
    ''' one of the custom type's events, is what a Handles clause here would attach to.
    ''' </summary>
    Friend WithEvents btnVersionRestoreExpandCollapse As System.Windows.Forms.Button
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Label119 As System.Windows.Forms.Label
    Friend WithEvents upbEmailNotificationTest As UniversePictureButton3
    Friend WithEvents upbEmailNotificationSave As UniversePictureButton3
    Friend WithEvents upbRemoteAccessTakeControlBack As UniversePictureButton3
    Friend WithEvents upbWhereRefresh As UniversePictureButton3
    Friend WithEvents upbWhereTestConnection As UniversePictureButton3
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' These designer-named lists have numbered headers that count upward across the form.
    ''' ListView1 has headers 3 to 6, ListView2 has 7 to 15, ListView3 has 16 to 19 and ListView4
    ''' has 20 to 28. The numbers say nothing about column position.
    ''' </summary>
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader14 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader15 As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBox19 As System.Windows.Forms.GroupBox
    Friend WithEvents ListView3 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader16 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader17 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader18 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader19 As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBox24 As System.Windows.Forms.GroupBox
    Friend WithEvents ListView4 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader20 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader21 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader22 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader23 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader24 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader25 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader26 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader27 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader28 As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' tbcWhereStations splits station choices across two pages. The data-center list has four
    ''' columns (company, name, IP address, port), and the my-stations list has nine, from name
    ''' through alternate IP. Sub-item indexes must match each list's own Columns order.
    ''' </summary>
    Friend WithEvents tbcWhereStations As System.Windows.Forms.TabControl
    Friend WithEvents tabWhereDataCenters As System.Windows.Forms.TabPage
    Friend WithEvents lvwTransfersDataCenters As System.Windows.Forms.ListView
    Friend WithEvents colTransferDCcompanyName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTransferDCname As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTransferDCipAddress As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTransferDCport As System.Windows.Forms.ColumnHeader
    Friend WithEvents tabWhereMyStations As System.Windows.Forms.TabPage
    Friend WithEvents lvwTransferMyStations As System.Windows.Forms.ListView
    Friend WithEvents colTransferMyStationsName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTransferMyStationsExternalIP As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTransferMyStationsPort As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTransferMyStationsLocalIP As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTransferMyStationsLicenseType As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTransferMyStationsMonitored As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTransferMyStationsReceiveEnabled As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTransferMyStationsFreeSpace As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTransferMyStationsAlternateIP As System.Windows.Forms.ColumnHeader
    Friend WithEvents tabJobBackupType As System.Windows.Forms.TabPage
    Friend WithEvents uscBackupType As UniverseSimpleContainer
    Friend WithEvents rtbBackupTypeMsg As System.Windows.Forms.RichTextBox
    ''' <summary>
    ''' cboBackupParentJob sits beside lblOf and cboBackupType on one page. A change to either combo
    ''' raises its own SelectedIndexChanged, so code keeping them consistent must handle both.
    ''' </summary>
    Friend WithEvents cboBackupParentJob As System.Windows.Forms.ComboBox
    Friend WithEvents lblOf As System.Windows.Forms.Label
    Friend WithEvents cboBackupType As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    ''' <summary>
    ''' The two restore-location RadioButtons follow the same shared-container rule as the schedule
    ''' options. Only one stays checked when both share a parent.
    ''' </summary>
    Friend WithEvents optRestoreToAlternateLocation As System.Windows.Forms.RadioButton
    Friend WithEvents optRestoreToOriginalLocation As System.Windows.Forms.RadioButton
    Friend WithEvents tabRestoreWhereDBs As System.Windows.Forms.TabPage
    Friend WithEvents lnkRestoreWhereAssignDatabase As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkRestoreWherePassword As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkRestoreWhereUserName As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkRestoreChooseServer As System.Windows.Forms.LinkLabel
    ''' <summary>
    ''' lvwRestoreDatabase pairs each source database with a destination in two columns. The
    ''' destination is sub-item index 1, following the Columns collection.
    ''' </summary>
    Friend WithEvents lvwRestoreDatabase As System.Windows.Forms.ListView
    Friend WithEvents colRestoreDatabaseSource As System.Windows.Forms.ColumnHeader
    Friend WithEvents colRestoreDatabaseDestination As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' With SQL Server, Windows authentication uses the credentials of the running account, so
    ''' txtRestoreSQLUsername and txtRestoreSQLPassword matter only when SQL authentication is
    ''' chosen.
    ''' </summary>
    Friend WithEvents optRestoreSQLAuthentication As System.Windows.Forms.RadioButton
    Friend WithEvents optRestoreDBWindowsAuthentication As System.Windows.Forms.RadioButton
    Friend WithEvents txtRestoreSQLPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtRestoreSQLUsername As System.Windows.Forms.TextBox
    Friend WithEvents lnkRestoreDBServerConnect As System.Windows.Forms.LinkLabel
    Friend WithEvents cboRestoreDatabaseServer As System.Windows.Forms.ComboBox
    Friend WithEvents optScheduleAfterBackup As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' The picture button and txtExtraExcludeRules sit together. The text box holds plain text, so
    ''' any list of rules typed or shown there has to be split and joined by code that agrees on a
    ''' separator.
    ''' </summary>
    Friend WithEvents upbExtraExcludeRules As UniversePictureButton3
    Friend WithEvents txtExtraExcludeRules As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents PictureBox10 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' The saved-jobs group shows one selected job's type, last run, next run, schedule and
    ''' destination as text, with uobSavedJobsRun and uobSavedJobsEdit acting on the job chosen in
    ''' cboSavedJobs.
    ''' </summary>
    Friend WithEvents grpSavedJobs As System.Windows.Forms.GroupBox
    Friend WithEvents txtSavedJobsDestination As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtSavedJobsSchedule As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txtSavedJobsNextRun As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents txtSavedJobsLastRun As System.Windows.Forms.TextBox
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents txtSavedJobsType As System.Windows.Forms.TextBox
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents cboSavedJobs As System.Windows.Forms.ComboBox
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents uobSavedJobsRun As UniversePictureButton3
    Friend WithEvents uobSavedJobsEdit As UniversePictureButton3
    Friend WithEvents upbVersionRestore As UniversePictureButton3
    Friend WithEvents lnkIncomingTransfersHelp As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkMonitoringHelp As System.Windows.Forms.LinkLabel
    ''' <summary>
    ''' The fourth folder box has its own label field, lblIncomingTransferFourthFolder, so it can be
    ''' shown or hidden apart from the first three folder boxes.
    ''' </summary>
    Friend WithEvents txtIncomingTransferFourthFolder As System.Windows.Forms.TextBox
    Friend WithEvents lblIncomingTransferFourthFolder As System.Windows.Forms.Label
    ''' <summary>
    ''' Its two choices are spelled out in m_strRESTORE_SHOW_TYPE_ONLY_CURRENT_SET and
    ''' m_strRESTORE_SHOW_TYPE_ALL below. Item text and constants must stay identical for a text
    ''' comparison to match.
    ''' </summary>
    Friend WithEvents cboRestoreWhatShowType As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' The three connection choices for this combo are the m_strOFFSITE_CONNECT_TYPE constants
    ''' below. Keeping items and constants in the same wording keeps any selection lookup by text
    ''' working.
    ''' </summary>
    Friend WithEvents cboOffsiteConnectType As System.Windows.Forms.ComboBox
    Friend WithEvents upbIncomingTransfersCurrentRefresh As UniversePictureButton3

    Private Const m_strEncryptionKey As String = "ENCRYPTION_KEY_PLACEHOLDER"

    'internal const variables for items in the cboJobNameConvention
    Friend Const m_strCONVENTION_JOBNAME As String = "[Job Name]"
    ''' <summary>
    ''' Const concatenation is resolved at compile time, so each convention is one literal. The text
    ''' after "[Job Name] - " equals one of m_strDATE_FORMAT_1 to m_strDATE_FORMAT_6 below. Only
    ''' this job-name family has the 24-hour forms, which match formats 4 and 6.
    ''' </summary>
    Friend Const m_strCONVENTION_JOBNAME_DATE As String = m_strCONVENTION_JOBNAME & " - MM_dd_yy"
    Friend Const m_strCONVENTION_JOBNAME_LONGDATE As String = m_strCONVENTION_JOBNAME & " - MMM_dd_yyyy"
    ''' <summary>
    ''' In a .NET custom format, hh is the 12-hour hour and tt the AM/PM designator, so 14:05:09
    ''' renders as "02_05_09 PM". The HH_mm_ss form on the next line renders the same time as
    ''' "14_05_09".
    ''' </summary>
    Friend Const m_strCONVENTION_JOBNAME_DATE_TIME As String = m_strCONVENTION_JOBNAME & " - MM_dd_yy @ hh_mm_ss tt"
    Friend Const m_strCONVENTION_JOBNAME_DATE_24TIME As String = m_strCONVENTION_JOBNAME & " - MM_dd_yy @ HH_mm_ss"
    Friend Const m_strCONVENTION_JOBNAME_LONGDATE_TIME As String = m_strCONVENTION_JOBNAME & " - MMM_dd_yyyy @ hh_mm_ss tt"
    Friend Const m_strCONVENTION_JOBNAME_LONGDATE_24TIME As String = m_strCONVENTION_JOBNAME & " - MMM_dd_yyyy @ HH_mm_ss"

    ''' <summary>
    ''' The station-name family has four date variants, matching formats 1, 2, 3 and 5. It has no
    ''' 24-hour variant, unlike the plain job-name family above.
    ''' </summary>
    Friend Const m_strCONVENTION_STATION_NAME_JOBNAME As String = "[Station Name] - [Job Name]"
    Friend Const m_strCONVENTION_STATION_NAME_JOBNAME_DATE As String = m_strCONVENTION_STATION_NAME_JOBNAME & " - MM_dd_yy"
    Friend Const m_strCONVENTION_STATION_NAME_JOBNAME_LONGDATE As String = m_strCONVENTION_STATION_NAME_JOBNAME & " - MMM_dd_yyyy"
    Friend Const m_strCONVENTION_STATION_NAME_JOBNAME_DATE_TIME As String = m_strCONVENTION_STATION_NAME_JOBNAME & " - MM_dd_yy @ hh_mm_ss tt"
    Friend Const m_strCONVENTION_STATION_NAME_JOBNAME_LONGDATE_TIME As String = m_strCONVENTION_STATION_NAME_JOBNAME & " - MMM_dd_yyyy @ hh_mm_ss tt"

    ''' <summary>
    ''' The "[Operation ID]" token is appended after the job name. The date suffixes again follow
    ''' formats 1, 2, 3 and 5, so the token order is job name, operation ID, then date.
    ''' </summary>
    Friend Const m_strCONVENTION_JOBNAME_OPERATION_ID As String = m_strCONVENTION_JOBNAME & " - [Operation ID]"
    Friend Const m_strCONVENTION_JOBNAME_OPERATION_ID_DATE As String = m_strCONVENTION_JOBNAME_OPERATION_ID & " - MM_dd_yy"
    Friend Const m_strCONVENTION_JOBNAME_OPERATION_ID_LONGDATE As String = m_strCONVENTION_JOBNAME_OPERATION_ID & " - MMM_dd_yyyy"
    Friend Const m_strCONVENTION_JOBNAME_OPERATION_ID_DATE_TIME As String = m_strCONVENTION_JOBNAME_OPERATION_ID & " - MM_dd_yy @ hh_mm_ss tt"
    Friend Const m_strCONVENTION_JOBNAME_OPERATION_ID_LONGDATE_TIME As String = m_strCONVENTION_JOBNAME_OPERATION_ID & " - MMM_dd_yyyy @ hh_mm_ss tt"

    ''' <summary>
    ''' This family combines the station-name and operation-ID tokens, in that order, before the
    ''' same four date suffixes.
    ''' </summary>
    Friend Const m_strCONVENTION_STATION_NAME_JOBNAME_OPERATION_ID As String = m_strCONVENTION_STATION_NAME_JOBNAME & " - [Operation ID]"
    Friend Const m_strCONVENTION_STATION_NAME_JOBNAME_OPERATION_ID_DATE As String = m_strCONVENTION_STATION_NAME_JOBNAME_OPERATION_ID & " - MM_dd_yy"
    Friend Const m_strCONVENTION_STATION_NAME_JOBNAME_OPERATION_ID_LONGDATE As String = m_strCONVENTION_STATION_NAME_JOBNAME_OPERATION_ID & " - MMM_dd_yyyy"
    Friend Const m_strCONVENTION_STATION_NAME_JOBNAME_OPERATION_ID_DATE_TIME As String = m_strCONVENTION_STATION_NAME_JOBNAME_OPERATION_ID & " - MM_dd_yy @ hh_mm_ss tt"
    Friend Const m_strCONVENTION_STATION_NAME_JOBNAME_OPERATION_ID_LONGDATE_TIME As String = m_strCONVENTION_STATION_NAME_JOBNAME_OPERATION_ID & " - MMM_dd_yyyy @ hh_mm_ss tt"

    'date formats for use by the naming convention
    Friend Const m_strDATE_FORMAT_1 As String = "MM_dd_yy"
    ''' <summary>
    ''' MMM is the current culture's abbreviated month name, so the same date can yield different
    ''' text under different cultures. MM is always a two-digit month number.
    ''' </summary>
    Friend Const m_strDATE_FORMAT_2 As String = "MMM_dd_yyyy"
    ''' <summary>
    ''' Underscores stand in for the usual date and time separators, so the formatted result
    ''' contains no slash or colon, both of which Windows forbids in file and folder names.
    ''' </summary>
    Friend Const m_strDATE_FORMAT_3 As String = "MM_dd_yy @ hh_mm_ss tt"
    Friend Const m_strDATE_FORMAT_4 As String = "MM_dd_yy @ HH_mm_ss"
    Friend Const m_strDATE_FORMAT_5 As String = "MMM_dd_yyyy @ hh_mm_ss tt"
    Friend Const m_strDATE_FORMAT_6 As String = "MMM_dd_yyyy @ HH_mm_ss"

    'constant strings for the items in cboOffsiteConnect
    Friend Const m_strOFFSITE_CONNECT_TYPE_EXTERNAL_ONLY As String = "Attempt connection to External IP only (most common)"
    ''' <summary>
    ''' These three strings are full sentences shown to the user. Any text comparison against them
    ''' must use the same exact wording, including the parenthesised hints.
    ''' </summary>
    Friend Const m_strOFFSITE_CONNECT_TYPE_INTERNAL_ONLY As String = "Attempt connection to Internal IP only (transfers inside the same network)"
    Friend Const m_strOFFSITE_CONNECT_TYPE_ALTERNATE_IP As String = "Attempt connection to Alternate IP"

    'constant strings for items in cboRestoreWhatShowtype
    Private Const m_strRESTORE_SHOW_TYPE_ONLY_CURRENT_SET As String = "Show just this backup's files"
    ''' <summary>
    ''' Two display strings for the restore view choice. They are Private, so only this class can
    ''' compare against them.
    ''' </summary>
    Private Const m_strRESTORE_SHOW_TYPE_ALL As String = "Show all related backup files"

    'Constant string for context message
    Private Const m_strCONTEXT_RESTORE_MSG As String = "You must connect to a server before you can assign a destination."

    'constant strings for the possible items in the cboOutputCompression
#Region "cboOutputType values"
    ''' <summary>
    ''' Output choices are display text: "Same as Original" or "Zip". A saved setting compared by
    ''' text must match these exactly, including case.
    ''' </summary>
    Friend Const m_strBACKUP_OUTPUT_SAME As String = "Same as Original"
    Friend Const m_strBACKUP_OUTPUT_ZIP As String = "Zip"
#End Region

#Region "cboCompressionType values"
    ''' <summary>
    ''' Three compression levels as display text, ordered from slowest to fastest.
    ''' </summary>
    Friend Const m_strBACKUP_COMPRESSION_BEST As String = "Best (slow)"
    Friend Const m_strBACKUP_COMPRESSION_NORMAL As String = "Normal"
    Friend Const m_strBACKUP_COMPRESSION_FASTEST As String = "Fast"
#End Region

#Region "cboOutputEncryption values"
    ''' <summary>
    ''' Five encryption choices. The three AES entries name the three key lengths AES defines (128,
    ''' 192 and 256 bits), and "None" and "Standard" sit apart from them.
    ''' </summary>
    Friend Const m_strBACKUP_ENCRYPTION_NONE As String = "None"
    Friend Const m_strBACKUP_ENCRYPTION_STANDARD As String = "Standard"
    Friend Const m_strBACKUP_ENCRYPTION_AES_128 As String = "AES 128 bit"
    Friend Const m_strBACKUP_ENCRYPTION_AES_192 As String = "AES 192 bit"
    Friend Const m_strBACKUP_ENCRYPTION_AES_256 As String = "AES 256 bit"
#End Region

#Region "Constant Strings used for the type of email notifications"
    ''' <summary>
    ''' Six notification choices, from off through daily to per-job conditions. The job conditions
    ''' split on whether the job is monitored, or on errors only.
    ''' </summary>
    Friend Const m_strEMAIL_NOTIFICATION_TYPE_OFF As String = "Off"
    Friend Const m_strEMAIL_NOTIFICATION_TYPE_DAILY As String = "Daily"
    Friend Const m_strEMAIL_NOTIFICATION_TYPE_JOB_ANY As String = "After any job runs"
    Friend Const m_strEMAIL_NOTIFICATION_TYPE_JOB_MONITORED As String = "Only after a monitored job runs"
    Friend Const m_strEMAIL_NOTIFICATION_TYPE_JOB_NON_MONITORED As String = "Only after a NON-monitored job runs"
    Friend Const m_strEMAIL_NOTIFICATION_TYPE_JOB_ERRORS As String = "After a job runs but only if it has errors"

#End Region


    ''' <summary>
    ''' The single-file restore's progress window; a new one is made for every restore.
    ''' </summary>
    Private m_frmRestoreSingleFileForm As frmRestoreProgress

    ''' <summary>
    ''' These helper-form fields are Private and not WithEvents, so their events can only be handled
    ''' through AddHandler. Each stays Nothing until a form instance is assigned.
    ''' </summary>
    Private m_frmConfigureCommands As frmEditCommands
    Private m_frmConfigureExcludeRules As frmEditExcludeRules



    ''' <summary>
    ''' An enumeration field starts at its zero value until assigned. Code reading it before the
    ''' simple view sets it gets whatever member of Job.JobTypes has that value.
    ''' </summary>
    Private m_enmCurrentSimpleViewJobType As Job.JobTypes

    'This variable holds an Outlook instance for accessing public methods of the outlook

    'This variable holds a datatable of all the connected stations
    Private m_dtConnectedStations As DataTable


    'This variable holds the current state of incoming transfers
    Private m_dtIncomingTransfers As DataTable


    'This variable is used to let the form know if the backup object is currently
    'loading a job into the form and therefore not to react to events

    'This variable holds a RemoteStation object for the engine
    Private m_rmsIONengine As RemoteStation

    'This variable will hold an instance to the local station


#Region "Timers"
    'This timer will be used for updating stations

    'This timer will be used for updating the running job
#End Region

#Region "Global Settings"
    'This variable will hold the global settings object
    Friend WithEvents m_objGlobalSettings As GlobalSettings
    ''' <summary>
    ''' A second GlobalSettings reference alongside m_objGlobalSettings. Both are WithEvents, so
    ''' handlers can attach to each instance separately and tell their events apart.
    ''' </summary>
    Friend WithEvents m_objGlobalSettingsThisMachine As GlobalSettings


    'This variable will be used to store the essential settings
    Private m_objEssentialSettings As EssentialSettings

#End Region



    ''' <summary>
    ''' Declared without WithEvents, so events raised by this frmProgress instance can only be
    ''' handled after an explicit AddHandler.
    ''' </summary>
    Private m_objMessagerForm As frmProgress

    'This variable holds a value that represents whether or not the application needs to shut down for an upgrade

    'This variable will hold a value indicating if the user chose to shut down ION from the tray icon or not

    'This variable indicates if the user restarted only the client from the file menu

    'This variable holds a value if the user chose to restart ION

    'This variable will hold the default path to IONBox

End Class
