Imports System.Data.SqlClient
Imports System.DirectoryServices.ActiveDirectory

Partial Class frmWizardGUI
    Inherits System.Windows.Forms.Form

    Friend WithEvents tsmiFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents picLogo As System.Windows.Forms.PictureBox
    Friend WithEvents tbcIO As System.Windows.Forms.TabControl
    Friend WithEvents tabWelcome As System.Windows.Forms.TabPage
    Friend WithEvents pnlWelcome As System.Windows.Forms.Panel
    Friend WithEvents tabStations As System.Windows.Forms.TabPage
    Friend WithEvents lnkMonitorWhatIsAlternateIP As System.Windows.Forms.Panel
    Friend WithEvents lnkWelcomePgMonitorTransfers As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkMonitoredAboutUs As System.Windows.Forms.LinkLabel
    Friend WithEvents tabRegistration As System.Windows.Forms.TabPage
    Friend WithEvents tabLicensing As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents txtMonitored As System.Windows.Forms.TextBox
    Friend WithEvents txtLicensingCanReceive As System.Windows.Forms.TextBox
    Friend WithEvents txtLicensingCanSend As System.Windows.Forms.TextBox
    Friend WithEvents txtLicenseExpiration As System.Windows.Forms.TextBox
    Friend WithEvents txtLicenseType As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents txtRegistrationStatus As System.Windows.Forms.TextBox
    Friend WithEvents txtRegistrationCustomerID As System.Windows.Forms.TextBox
    Friend WithEvents tsmiCheckConnectivityToServerAndEngine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tabRunNow As System.Windows.Forms.TabPage
    Friend WithEvents txtRunNowTotalFiles As System.Windows.Forms.TextBox
    Friend WithEvents lbl As System.Windows.Forms.Label
    Friend WithEvents txtRunNowStartTime As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents lblExecuteNowJobName As System.Windows.Forms.Label
    Friend WithEvents pbrRunNowOverall As System.Windows.Forms.ProgressBar
    Friend WithEvents txtRunNowCurrentlyProcessing As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtRunNowFilesSkipped As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents txtRunNowFilesProcessed As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents txtRunNowTotalFileSize As System.Windows.Forms.TextBox
    Friend WithEvents lblTotalFileSize As System.Windows.Forms.Label
    Friend WithEvents txtRunNowState As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents tsslServerConnectionStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents txtExecuteNowFilesVerifiedFailed As System.Windows.Forms.TextBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents txtExecuteNowFilesVerified As System.Windows.Forms.TextBox
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents tsmiRequestRemoteStationUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtStationEasyID As System.Windows.Forms.TextBox
    Friend WithEvents txtLicenseState As System.Windows.Forms.TextBox
    Friend WithEvents tabSettings As System.Windows.Forms.TabPage
    Friend WithEvents tabJobHistory As System.Windows.Forms.TabPage
    Friend WithEvents tsslListener As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tspbReceiveProgress As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents pbrRunNowFile As System.Windows.Forms.ProgressBar
    Friend WithEvents txtRunNowTransferRate As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents tsslSpeed As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents txtExecuteNowDestination As System.Windows.Forms.TextBox
    Friend WithEvents lblExecuteNowDestination As System.Windows.Forms.Label
    Private WithEvents imlState As System.Windows.Forms.ImageList
    Friend WithEvents tsmiTrayOpenION As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tss1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiTrayShutdown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiAbout As System.Windows.Forms.ToolStripMenuItem
End Class
