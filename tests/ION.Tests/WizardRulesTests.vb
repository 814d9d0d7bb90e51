Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports ION_Backup
Imports ION_Engine
Imports Xunit

''' <summary>
''' The rules frmWizardGUI's own methods hold: the next-run text, the naming-convention example,
''' the ordinal suffix, the MB/GB boxes, the Run Now stats collection and the output and schedule
''' pages' checks.
''' </summary>
Public Class WizardRulesTests
    Implements IDisposable

    Private m_frm As frmWizardGUI
    Private m_tskWatchdog As Threading.Tasks.Task
    Private m_blnDisposed As Boolean
    Private m_blnErrorShown As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        m_blnDisposed = True
        If m_tskWatchdog IsNot Nothing Then m_tskWatchdog.Wait(5000)
        If m_frm IsNot Nothing Then m_frm.Dispose()
    End Sub

    ''' <summary>
    ''' Daily runs today while the time is ahead, else on the next run day; no run day gives no
    ''' text; monthly day 30 skips a February that has none; an hourly job that never ran counts
    ''' from its last update and is never due before now.
    ''' </summary>
    <Fact>
    Public Sub TheNextRunTextFollowsTheSchedule()
        Dim dteNow As Date = #12/16/2026 10:00:00 AM#
        Dim blnAll() As Boolean = {True, True, True, True, True, True, True}
        Dim blnNone(6) As Boolean
        Dim dteNever As Date = #1/1/1900#

        Assert.Equal("Today @ " & #12/16/2026 3:00:00 PM#.ToShortTimeString(),
                     frmWizardGUI.GetNextRunText(Job.ScheduleTypes.Daily, 0D, #3:00:00 PM#, blnAll, dteNever, dteNow, dteNow))
        Dim dteTomorrow As Date = #12/17/2026 9:00:00 AM#
        Assert.Equal(dteTomorrow.ToLongDateString() & " @ " & dteTomorrow.ToShortTimeString(),
                     frmWizardGUI.GetNextRunText(Job.ScheduleTypes.Daily, 0D, #9:00:00 AM#, blnAll, dteNever, dteNow, dteNow))
        Assert.Equal("", frmWizardGUI.GetNextRunText(Job.ScheduleTypes.Daily, 0D, #3:00:00 PM#, blnNone, dteNever, dteNow, dteNow))

        Dim dteMarch As Date = #3/30/2027 9:00:00 AM#
        Assert.Equal(dteMarch.ToLongDateString() & " @ " & dteMarch.ToShortTimeString(),
                     frmWizardGUI.GetNextRunText(Job.ScheduleTypes.Monthly, 30D, #9:00:00 AM#, blnAll, dteNever, dteNever, #2/1/2027 10:00:00 AM#))

        Assert.Equal("Today @ " & dteNow.ToShortTimeString(),
                     frmWizardGUI.GetNextRunText(Job.ScheduleTypes.Hourly, 2D, dteNever, blnAll, dteNever, dteNow.AddHours(-5), dteNow))
    End Sub

    ''' <summary>
    ''' The example is the destination, given one separator, followed by the convention filled in
    ''' from the date, the job name going in after the date tokens.
    ''' </summary>
    <Fact>
    Public Sub TheNamingConventionExampleIsTheDestinationAndTheName()
        Dim dteDate As Date = #12/15/2026 2:05:09 PM#
        Dim strSep As String = Path.DirectorySeparatorChar

        Assert.Equal(strSep & "backups" & strSep & "Payroll - 12_15_26",
                     frmWizardGUI.GetExampleOfNamingConvention("Payroll", "[Job Name] - MM_dd_yy", " " & strSep & "backups ", dteDate))
        Assert.Equal(strSep & "backups" & strSep & "Odd mm - 14.05",
                     frmWizardGUI.GetExampleOfNamingConvention("Odd mm", "[Job Name] - HH.mm", strSep & "backups" & strSep, dteDate))
    End Sub

    ''' <summary>1 st, 2 nd, 3 rd, the teens th, and the rule again past twenty and a hundred.</summary>
    <Fact>
    Public Sub TheNumberSuffixIsTheEnglishOrdinal()
        Dim aryCases() As Object = {1, "st", 2, "nd", 3, "rd", 4, "th", 11, "th", 12, "th", 13, "th", 21, "st", 22, "nd", 111, "th"}
        For intIndex As Integer = 0 To aryCases.Length - 1 Step 2
            Assert.Equal(CStr(aryCases(intIndex + 1)), frmWizardGUI.GetNumberSuffix(CInt(aryCases(intIndex))))
        Next
    End Sub

    ''' <summary>
    ''' The boxes show the byte count kept in their Tag; a Tag that is not a number shows as 0.
    ''' </summary>
    <Fact>
    Public Sub TheMegaAndGigaByteBoxesShowTheCountInTheTag()
        Using txt As New TextBox
            txt.Tag = 1572864L
            frmWizardGUI.ConvertTextBoxToMegaBytes(txt)
            Assert.Equal("1.50 MB", txt.Text)

            txt.Tag = "1610612736"
            frmWizardGUI.ConvertTextBoxToGigaBytes(txt)
            Assert.Equal("1.50 GB", txt.Text)

            txt.Tag = "n/a"
            frmWizardGUI.ConvertTextBoxToMegaBytes(txt)
            Assert.Equal("0.00 MB", txt.Text)
        End Using
    End Sub

    ''' <summary>
    ''' A job added again under its name replaces its stats in its place; removing a name not held
    ''' raises nothing; each event comes after the change.
    ''' </summary>
    <Fact>
    Public Sub TheStatsCollectionIsKeyedByJobName()
        Dim colStats As New frmWizardGUI.JobProcessingStatsCollection
        Dim lstEvents As New List(Of String)
        AddHandler colStats.ProcessAdded, Sub(strJobName As String) lstEvents.Add("+" & strJobName & colStats.Count)
        AddHandler colStats.ProcessRemoved, Sub(strJobName As String) lstEvents.Add("-" & strJobName & colStats.Count)

        colStats.Add(MakeStats("Docs", 1))
        colStats.Add(MakeStats("Mail", 2))
        Dim objNewDocs As frmWizardGUI.JobProcessingStats = MakeStats("Docs", 3)
        colStats.Add(objNewDocs)
        Assert.Equal(2, colStats.Count)
        Assert.Same(objNewDocs, colStats(0))
        Assert.Same(objNewDocs, colStats("Docs"))

        colStats.Remove("Unknown")
        colStats.Remove("Docs")
        Assert.False(colStats.Contains("Docs"))
        Assert.Equal({"+Docs1", "+Mail2", "+Docs2", "-Docs1"}, lstEvents.ToArray())
    End Sub

    ''' <summary>
    ''' Zip output with encryption needs a password; output kept as the originals needs none.
    ''' </summary>
    <Fact>
    Public Sub TheOutputPageWantsAPasswordForEncryption()
        OpenForm()
        m_frm.PopulateOutputCombos()
        m_frm.cboOutputType.SelectedItem = frmWizardGUI.m_strBACKUP_OUTPUT_ZIP
        m_frm.cboOutputEncryption.SelectedItem = frmWizardGUI.m_strBACKUP_ENCRYPTION_AES_256
        m_frm.txtOutputPassword.Text = ""
        Assert.False(CBool(Run("IsSimpleOutputTabValid", False)))
        m_frm.txtOutputPassword.Text = "secret"
        Assert.True(CBool(Run("IsSimpleOutputTabValid", False)))

        m_frm.txtOutputPassword.Text = ""
        m_frm.cboOutputType.SelectedItem = frmWizardGUI.m_strBACKUP_OUTPUT_SAME
        Assert.True(CBool(Run("IsSimpleOutputTabValid", False)))
    End Sub

    ''' <summary>
    ''' A daily schedule needs a day ticked; running after a parent job needs the parent.
    ''' </summary>
    <Fact>
    Public Sub TheSchedulePageWantsItsDaysAndParent()
        OpenForm()
        m_frm.optScheduleDaily.Checked = True
        For Each chk As CheckBox In {m_frm.chkSunday, m_frm.chkMonday, m_frm.chkTuesday, m_frm.chkWednesday,
                                     m_frm.chkThursday, m_frm.chkFriday, m_frm.chkSaturday}
            chk.Checked = False
        Next
        Assert.False(CBool(Run("IsSimpleScheduleTabValid", False)))
        m_frm.chkMonday.Checked = True
        Assert.True(CBool(Run("IsSimpleScheduleTabValid", False)))

        m_frm.optScheduleAfterBackup.Checked = True
        m_frm.cboBackupParentJob.Text = ""
        Assert.False(CBool(Run("IsSimpleScheduleTabValid", False)))
    End Sub

#Region "Helpers"

    Private Shared Function MakeStats(ByVal strJobName As String, ByVal intOperationID As Integer) As frmWizardGUI.JobProcessingStats
        Return New frmWizardGUI.JobProcessingStats(strJobName, Job.JobTypes.Backup, "/backups/" & strJobName, intOperationID, Date.Now, 10, 4096, _
                                                   frmWizardGUI.JobProcessingStats.JobProcessingStates.Running, 0, 0, 0, 0, 0, 0, 0, 0, 0D, _
                                                   "", "", 0, 0, 0)
    End Function

    ''' <summary>
    ''' The form with its window made but not shown (its Load is the client's start). A handler's
    ''' error dialog is closed by the watchdog, so a test fails instead of waiting.
    ''' </summary>
    Private Sub OpenForm()
        m_frm = New frmWizardGUI
        Dim hdlWindow As IntPtr = m_frm.Handle
        m_tskWatchdog = Threading.Tasks.Task.Run(AddressOf AnswerErrorWindows)
    End Sub

    Private Sub AnswerErrorWindows()
        Do Until m_blnDisposed
            Dim strWindow As String = RunTool("xdotool", "search --name ""^Error$""").Trim()
            If strWindow <> "" Then
                m_blnErrorShown = True
                RunTool("xdotool", "key --window " & strWindow.Split(ControlChars.Lf)(0) & " Tab Return")
            End If
            Threading.Thread.Sleep(500)
        Loop
    End Sub

    ''' <summary>Runs one of the form's private methods; an error it showed fails the test.</summary>
    Private Function Run(ByVal strMethod As String, ByVal ParamArray aryArgs() As Object) As Object
        Dim objResult As Object = GetType(frmWizardGUI).GetMethod(strMethod, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(m_frm, aryArgs)
        Assert.False(m_blnErrorShown, strMethod & " showed an error")
        Return objResult
    End Function

#End Region

End Class
