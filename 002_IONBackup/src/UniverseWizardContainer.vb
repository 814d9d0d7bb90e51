''' <summary>
''' A user control that drives a tabbed wizard through a set of link labels. Each navigation link
''' resolves to a TabPage property and goes through HandleNavLinkClicked. That method raises
''' NavLinkClicked with a cancel flag, then selects the page on OwnerTabControl unless a handler
''' vetoed it. Next and Previous follow the same veto pattern through their own events, and Next
''' also adds its page to the control when absent. Setting NavigationType relabels the links and
''' raises NavigationTypeChanged. The host must assign OwnerTabControl and the destination pages
''' first, because a missing owner or page makes a click do nothing.
''' </summary>
Public Class UniverseWizardContainer
    ''' <summary>
    ''' Chooses the wording of the Start/Edit, What and Where links; Restore also hides the
    ''' Settings, Schedule and Confirmation links.
    ''' </summary>
    Public Enum NavigationTypes

        Backup
        Transfer
        Restore

    End Enum
    ''' <summary>
    ''' Written only by the NavigationType setter, so the stored value and the link captions stay in
    ''' step.
    ''' </summary>
    Private m_enmNavType As NavigationTypes

    ''' <summary>
    ''' When Nothing, every navigation link still raises its event but no tab is selected.
    ''' </summary>
    Private m_tbcOwner As TabControl

    ''' <summary>
    ''' A destination left as Nothing turns its link into an event-only click with no tab change.
    ''' </summary>
    Private m_tabWelcomeDestination As TabPage
    Private m_tabStartDestination As TabPage
    Private m_tabWhatDestination As TabPage
    Private m_tabWhereDestination As TabPage
    Private m_tabSettingsDestination As TabPage
    Private m_tabScheduleDestination As TabPage
    Private m_tabConfirmationDestination As TabPage
    ''' <summary>
    ''' Unlike the other destinations, this page is added to the owner's TabPages if it is not
    ''' already there when Next is clicked.
    ''' </summary>
    Private m_tabNextTab As TabPage
    Private m_tabPreviousTab As TabPage

    ''' <summary>
    ''' Passed ByRef, so any handler can set Cancel to True to keep the wizard on the current page
    ''' and suppress NextClickApproved.
    ''' </summary>
    Friend Event NextClicked(ByRef Cancel As Boolean)
    ''' <summary>
    ''' Raised only after NextTab has actually been selected; not raised on cancel or when the owner
    ''' or NextTab is Nothing.
    ''' </summary>
    Friend Event NextClickApproved()
    'Used once you have entered the wizard
    Friend Event PreviousClicked(ByRef Cancel As Boolean)
    ''' <summary>
    ''' Carries no cancel flag and changes no tab, so the host decides what cancelling means.
    ''' </summary>
    Friend Event CancelClicked()
    'Used for the what, where, settings, schedule, confirmation links
    'outside of the wizard
    Friend Event NavLinkClicked(ByVal tab As TabPage, ByRef Cancel As Boolean)

    ''' <summary>
    ''' Raised by the NavigationType setter after the captions have already changed, so handlers see
    ''' the new link text.
    ''' </summary>
    Friend Event NavigationTypeChanged(ByVal enmNewNavType As NavigationTypes)
    <System.ComponentModel.Description("Identifies whether the links will say Backup, Transfer or Restore")> _
    Public Property NavigationType() As NavigationTypes
        Get
            Return m_enmNavType
        End Get
        Set(ByVal value As NavigationTypes)
            ' Store, relabel, then notify; the event fires on every assignment, even when the
            ' value is unchanged.
            m_enmNavType = value
            FormatLinksToNavigationType(value)
            RaiseEvent NavigationTypeChanged(value)
        End Set
    End Property

    <System.ComponentModel.Description("Identifies what tab will receive focus when the Start link is clicked")> _
    Public Property StartLinkTabDestination() As TabPage
        Get
            Return m_tabStartDestination
        End Get
        Set(ByVal value As TabPage)
            m_tabStartDestination = value
        End Set
    End Property

    <System.ComponentModel.Description("Identifies what tab will receive focus when the What link is clicked")> _
    Public Property WhatLinkTabDestination() As TabPage
        Get
            Return m_tabWhatDestination
        End Get
        Set(ByVal value As TabPage)
            m_tabWhatDestination = value
        End Set
    End Property
    <System.ComponentModel.Description("Identifies what tab will receive focus when the Where link is clicked")> _
    Public Property WhereLinkTabDestination() As TabPage
        Get
            Return m_tabWhereDestination
        End Get
        Set(ByVal value As TabPage)
            m_tabWhereDestination = value
        End Set
    End Property
    <System.ComponentModel.Description("Identifies what tab will receive focus when the Settings link is clicked")> _
    Public Property SettingsLinkTabDestination() As TabPage
        Get
            Return m_tabSettingsDestination
        End Get
        Set(ByVal value As TabPage)
            m_tabSettingsDestination = value
        End Set
    End Property
    <System.ComponentModel.Description("Identifies what tab will receive focus when the Schedule link is clicked")> _
    Public Property ScheduleLinkTabDestination() As TabPage
        Get
            Return m_tabScheduleDestination
        End Get
        Set(ByVal value As TabPage)
            m_tabScheduleDestination = value
        End Set
    End Property
    <System.ComponentModel.Description("Identifies what tab will receive focus when the Confirmation link is clicked")> _
    Public Property ConfirmationLinkTabDestination() As TabPage
        Get
            Return m_tabConfirmationDestination
        End Get
        Set(ByVal value As TabPage)
            m_tabConfirmationDestination = value
        End Set
    End Property
    <System.ComponentModel.Description("Identifies what tab will receive focus when the Welcome link is clicked")> _
    Public Property WelcomeLinkTabDestination() As TabPage
        Get
            Return m_tabWelcomeDestination
        End Get
        Set(ByVal value As TabPage)
            m_tabWelcomeDestination = value
        End Set
    End Property
    <System.ComponentModel.Description("Identifies what tab will receive focus when the Next link is clicked")> _
    Public Property NextTab() As TabPage
        Get
            Return m_tabNextTab
        End Get
        Set(ByVal value As TabPage)
            m_tabNextTab = value
        End Set
    End Property
    <System.ComponentModel.Description("Identifies what tab will receive focus when the Previous link is clicked")> _
    Public Property PreviousTab() As TabPage
        Get
            Return m_tabPreviousTab
        End Get
        Set(ByVal value As TabPage)
            m_tabPreviousTab = value
        End Set
    End Property
    ''' <summary>
    ''' Must hold the TabPages assigned above for selection to work; every navigation path checks it
    ''' for Nothing before use.
    ''' </summary>
    <System.ComponentModel.Description("Identifies what owning tab control for all of the tabs")> _
    Public Property OwnerTabControl() As TabControl
        Get
            Return m_tbcOwner
        End Get
        Set(ByVal value As TabControl)
            m_tbcOwner = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the link label directly, so no separate state can drift from what the user
    ''' sees.
    ''' </summary>
    <System.ComponentModel.Description("Gets or sets the enabled property of the Next link")> _
    Public Property NextEnabled() As Boolean
        Get
            Return lnkNext.Enabled
        End Get
        Set(ByVal value As Boolean)
            lnkNext.Enabled = value
        End Set
    End Property
    <System.ComponentModel.Description("Gets or sets the enabled property of the Previous link")> _
    Public Property PreviousEnabled() As Boolean
        Get
            Return lnkPrevious.Enabled
        End Get
        Set(ByVal value As Boolean)
            lnkPrevious.Enabled = value
        End Set
    End Property
    <System.ComponentModel.Description("Gets or sets the enabled property of the Start/Edit link")> _
    Public Property StartEditLinkEnabled() As Boolean
        Get
            Return lnkStartEditJob.Enabled
        End Get
        Set(ByVal value As Boolean)
            lnkStartEditJob.Enabled = value
        End Set
    End Property
    <System.ComponentModel.Description("Gets or sets the enabled property of the What link")> _
    Public Property WhatLinkEnabled() As Boolean
        Get
            Return lnkWhat.Enabled
        End Get
        Set(ByVal value As Boolean)
            lnkWhat.Enabled = value
        End Set
    End Property
    <System.ComponentModel.Description("Gets or sets the enabled property of the Where link")> _
    Public Property WhereLinkEnabled() As Boolean
        Get
            Return lnkWhere.Enabled
        End Get
        Set(ByVal value As Boolean)
            lnkWhere.Enabled = value
        End Set
    End Property
    <System.ComponentModel.Description("Gets or sets the enabled property of the Settings link")> _
    Public Property SettingsLinkEnabled() As Boolean
        Get
            Return lnkSettings.Enabled
        End Get
        Set(ByVal value As Boolean)
            lnkSettings.Enabled = value
        End Set
    End Property
    <System.ComponentModel.Description("Gets or sets the enabled property of the Schedule link")> _
    Public Property ScheduleLinkEnabled() As Boolean
        Get
            Return lnkSchedule.Enabled
        End Get
        Set(ByVal value As Boolean)
            lnkSchedule.Enabled = value
        End Set
    End Property
    <System.ComponentModel.Description("Gets or sets the enabled property of the Confirmation link")> _
    Public Property ConfirmationLinkEnabled() As Boolean
        Get
            Return lnkConfirmation.Enabled
        End Get
        Set(ByVal value As Boolean)
            lnkConfirmation.Enabled = value
        End Set
    End Property
    <System.ComponentModel.Description("Gets or sets the text property of the Next link")> _
    Public Property NextText() As String
        Get
            Return lnkNext.Text
        End Get
        Set(ByVal value As String)
            lnkNext.Text = value
        End Set
    End Property
    <System.ComponentModel.Description("Gets or sets the text property of the Previous link")> _
    Public Property PreviousText() As String
        Get
            Return lnkPrevious.Text
        End Get
        Set(ByVal value As String)
            lnkPrevious.Text = value
        End Set
    End Property
    ''' <summary>
    ''' Resets Settings, Schedule and Confirmation to visible before the Select Case, because only
    ''' Restore hides them. Switching Restore to Backup therefore shows all three links again
    ''' instead of leaving them hidden.
    ''' </summary>
    Private Sub FormatLinksToNavigationType(ByVal enmNavType As NavigationTypes)
        lnkSettings.Visible = True
        lnkSchedule.Visible = True
        lnkConfirmation.Visible = True
        ' A value outside the three enum members matches no case, leaving the captions as they
        ' were but the three links visible.
        Select Case enmNavType
            Case NavigationTypes.Backup
                lnkStartEditJob.Text = "Start / Edit Backup"
                lnkWhat.Text = "What to Backup"
                lnkWhere.Text = "Where to Backup"
            Case NavigationTypes.Transfer
                lnkStartEditJob.Text = "Start / Edit Transfer"
                lnkWhat.Text = "What to Transfer"
                lnkWhere.Text = "Where to Transfer"
            Case NavigationTypes.Restore
                lnkStartEditJob.Text = "Start / Edit Restore"
                lnkWhat.Text = "What to Restore"
                lnkWhere.Text = "Where to Restore"
                ' Restore jobs show only the Start/Edit, What and Where steps.
                lnkSettings.Visible = False
                lnkSchedule.Visible = False
                lnkConfirmation.Visible = False
        End Select
    End Sub

    ''' <summary>
    ''' Sets Enabled to True on five links: Start/Edit, What, Where, Settings and Schedule. Next,
    ''' Previous and Confirmation are left as they are.
    ''' </summary>
    Friend Sub EnabledAllLinks()
        lnkStartEditJob.Enabled = True
        lnkWhat.Enabled = True
        lnkWhere.Enabled = True
        lnkSettings.Enabled = True
        lnkSchedule.Enabled = True
    End Sub

    ''' <summary>
    ''' Shared by the Welcome, Start/Edit, What, Where, Settings, Schedule and Confirmation links.
    ''' Cancel starts False, and any NavLinkClicked handler may set it. The flag is returned, and
    ''' the page is selected only when it stayed False. Unlike Next, this path never adds the page
    ''' to TabPages.
    ''' </summary>
    Private Function HandleNavLinkClicked(ByVal tab As TabPage) As Boolean
        Dim Cancel As Boolean = False
        RaiseEvent NavLinkClicked(tab, Cancel)
        If Not Cancel Then
            ' VB's And evaluates both checks, but neither can throw, so the result matches a
            ' short-circuit test.
            If Not OwnerTabControl Is Nothing And Not tab Is Nothing Then
                OwnerTabControl.SelectTab(tab)
            End If
        End If
        Return Cancel
    End Function

    ''' <summary>
    ''' Opens the about page through the shell. Any failure, such as no registered handler for the
    ''' address, is logged and shown rather than raised.
    ''' </summary>
    Private Sub lnkAboutTalroTix_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkAboutTalroTix.LinkClicked
        Try
            System.Diagnostics.Process.Start("http://www.talrotix.example/about-ION.aspx")
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            ' The dialog caption is the name of the method that threw, not a fixed title.
            MessageBox.Show(ex.Message, ex.TargetSite.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub lnkWelcomePage_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkWelcomePage.LinkClicked

        Try
            ' The returned cancel flag is discarded; a vetoed click simply leaves the current tab
            ' selected.
            HandleNavLinkClicked(WelcomeLinkTabDestination)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            MessageBox.Show(ex.Message, ex.TargetSite.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub lnkStartEditJob_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkStartEditJob.LinkClicked
        Try
            HandleNavLinkClicked(StartLinkTabDestination)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            ' These navigation handlers use a fixed "Error" caption, unlike the Welcome, Next and
            ' Previous handlers.
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub lnkWhat_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkWhat.LinkClicked
        Try
            HandleNavLinkClicked(WhatLinkTabDestination)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub lnkWhere_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkWhere.LinkClicked
        Try
            HandleNavLinkClicked(WhereLinkTabDestination)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub lnkSettings_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSettings.LinkClicked
        Try
            HandleNavLinkClicked(SettingsLinkTabDestination)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub lnkConfirmation_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkConfirmation.LinkClicked
        Try
            HandleNavLinkClicked(ConfirmationLinkTabDestination)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub lnkSchedule_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSchedule.LinkClicked
        Try
            HandleNavLinkClicked(ScheduleLinkTabDestination)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the Next sequence: raise NextClicked, stop if cancelled, ensure NextTab is in the
    ''' control, select it, then raise NextClickApproved. The host must update NextTab, usually in
    ''' one of these handlers, or repeated clicks stay on the same page.
    ''' </summary>
    Private Sub lnkNext_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkNext.LinkClicked
        Dim bCancel As Boolean
        Try
            ' Reset before raising, so a veto from an earlier click cannot carry over.
            bCancel = False
            RaiseEvent NextClicked(bCancel)

            If Not bCancel Then
                If Not OwnerTabControl Is Nothing And Not NextTab Is Nothing Then
                    ' Allows wizard pages to be kept out of the control until the user reaches
                    ' them. Each is added on first arrival, and the Contains check prevents a
                    ' second copy on later visits.
                    If Not OwnerTabControl.TabPages.Contains(NextTab) Then
                        'If next tab does not already exist, add it.
                        OwnerTabControl.TabPages.Add(NextTab)
                    End If
                    'Select next tab.
                    OwnerTabControl.SelectTab(NextTab)

                    ' Inside the null checks, so approval is never reported when no page change
                    ' happened.
                    RaiseEvent NextClickApproved()
                End If

            End If

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            MessageBox.Show(ex.Message, ex.TargetSite.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors Next but only selects PreviousTab and never adds it, so that page is expected to
    ''' already be in the control.
    ''' </summary>
    Private Sub lnkPrevious_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkPrevious.LinkClicked
        Dim bCancel As Boolean
        Try
            bCancel = False
            RaiseEvent PreviousClicked(bCancel)

            If Not bCancel Then
                If Not OwnerTabControl Is Nothing And Not PreviousTab Is Nothing Then

                    OwnerTabControl.SelectTab(PreviousTab)
                End If
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            MessageBox.Show(ex.Message, ex.TargetSite.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Not wrapped in Try, so an exception thrown by a CancelClicked handler is neither logged nor
    ''' shown here.
    ''' </summary>
    Private Sub lnkCancel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCancel.LinkClicked
        RaiseEvent CancelClicked()
    End Sub
End Class
