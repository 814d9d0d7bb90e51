Partial Public Class frmWizardGUI
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtRunNowErrors As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents tabJobName As System.Windows.Forms.TabPage
    Friend WithEvents tabJobWhat As System.Windows.Forms.TabPage
    Friend WithEvents uscWhatBackup As ION_Backup.UniverseSimpleContainer
    Friend WithEvents tabJobWhereBackup As System.Windows.Forms.TabPage
    Friend WithEvents uscWhereBackup As ION_Backup.UniverseSimpleContainer
    Friend WithEvents tabJobSchedule As System.Windows.Forms.TabPage
    Friend WithEvents uscStartBackup As ION_Backup.UniverseSimpleContainer
    Friend WithEvents txtJobName As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtJobDestination As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents uscSchedule As ION_Backup.UniverseSimpleContainer
    Friend WithEvents tabJobDone As System.Windows.Forms.TabPage
    Friend WithEvents tabJobConfirm As System.Windows.Forms.TabPage
    Friend WithEvents uscWhatNow As ION_Backup.UniverseSimpleContainer
    Friend WithEvents uscConfirm As ION_Backup.UniverseSimpleContainer
    Friend WithEvents optScheduleEveryDay As System.Windows.Forms.RadioButton
    Friend WithEvents optScheduleMonthly As System.Windows.Forms.RadioButton
    Friend WithEvents optScheduleWeekly As System.Windows.Forms.RadioButton
    Friend WithEvents optScheduleEveryWeekday As System.Windows.Forms.RadioButton
    Friend WithEvents cboScheduleMonthDay As System.Windows.Forms.ComboBox
    Friend WithEvents cboScheduleWeekDay As System.Windows.Forms.ComboBox
    Friend WithEvents tbcJobWhat As System.Windows.Forms.TabControl
    Friend WithEvents tabWhatCommon As System.Windows.Forms.TabPage
    Friend WithEvents tabWhatChooseFiles As System.Windows.Forms.TabPage
    Friend WithEvents utvWhat As ION_Backup.UniverseTreeView
    Friend WithEvents chkSimpleWhatIEHistory As System.Windows.Forms.CheckBox
    Friend WithEvents chkSimpleWhatIEFavorites As System.Windows.Forms.CheckBox
    Friend WithEvents chkSimpleWhatSystemState As System.Windows.Forms.CheckBox
    Friend WithEvents chkSimpleWhatMyPics As System.Windows.Forms.CheckBox
    Friend WithEvents chkSimpleWhatMyMusic As System.Windows.Forms.CheckBox
    Friend WithEvents chkSimpleWhatIECookies As System.Windows.Forms.CheckBox
    Friend WithEvents chkSimpleWhatMyDocs As System.Windows.Forms.CheckBox
    Friend WithEvents chkSimpleWhatIECache As System.Windows.Forms.CheckBox
    Friend WithEvents lnkSimpleWhatJumpToChooseTab As System.Windows.Forms.LinkLabel
    Friend WithEvents tabJobView As System.Windows.Forms.TabPage
End Class
