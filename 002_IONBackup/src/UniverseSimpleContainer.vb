''' <summary>
''' The frame of one wizard page or edit dialog: the page's bubble picture as background, the ION
''' guy, a help link, Back/Next picture buttons and a cancel link. The page's own controls are
''' siblings placed over it on the same tab page or form.
''' </summary>
Public Class UniverseSimpleContainer

    Friend Event BackClicked()
    Friend Event NextClicked()
    Friend Event HelpClicked()
    ''' <summary>
    ''' The cancel link is shown only when a handler is attached to this event when the control is
    ''' loaded, so pages that do not handle it show no dead link.
    ''' </summary>
    Friend Event CancelClicked()

    Private m_imgBubble As Image
    Private m_blnHideHelpLink As Boolean = False
    Private m_blnHideIONGuy As Boolean = False
    Private m_blnHideNavigationButtons As Boolean = False
    Private m_blnBackButtonVisible As Boolean = True

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        lnkCancel.Visible = False
        ApplyVisibility()
    End Sub

    <System.ComponentModel.Description("Picture drawn as the page background (the speech bubbles)")> _
    Public Property BubbleImage() As Image
        Get
            Return m_imgBubble
        End Get
        Set(ByVal value As Image)
            m_imgBubble = value
            Me.BackgroundImage = value
        End Set
    End Property

    <System.ComponentModel.Description("Text of the help link")> _
    Public Property HelpLinkText() As String
        Get
            Return lnkHelp.Text
        End Get
        Set(ByVal value As String)
            lnkHelp.Text = value
        End Set
    End Property

    <System.ComponentModel.Description("Hides the help link")> _
    Public Property HideHelpLink() As Boolean
        Get
            Return m_blnHideHelpLink
        End Get
        Set(ByVal value As Boolean)
            m_blnHideHelpLink = value
            ApplyVisibility()
        End Set
    End Property

    <System.ComponentModel.Description("Hides the picture of the ION guy")> _
    Public Property HideIONGuy() As Boolean
        Get
            Return m_blnHideIONGuy
        End Get
        Set(ByVal value As Boolean)
            m_blnHideIONGuy = value
            ApplyVisibility()
        End Set
    End Property

    <System.ComponentModel.Description("Hides both the Back and the Next button")> _
    Public Property HideNavigationButtons() As Boolean
        Get
            Return m_blnHideNavigationButtons
        End Get
        Set(ByVal value As Boolean)
            m_blnHideNavigationButtons = value
            ApplyVisibility()
        End Set
    End Property

    ''' <summary>
    ''' The Back button shows only when this is True and the navigation buttons are not hidden.
    ''' </summary>
    <System.ComponentModel.Description("Shows the Back button while the navigation buttons are shown")> _
    Public Property BackButtonVisible() As Boolean
        Get
            Return m_blnBackButtonVisible
        End Get
        Set(ByVal value As Boolean)
            m_blnBackButtonVisible = value
            ApplyVisibility()
        End Set
    End Property

    ''' <summary>
    ''' The settings are kept in fields because a child's Visible reads False while the control
    ''' itself is not shown.
    ''' </summary>
    Private Sub ApplyVisibility()
        lnkHelp.Visible = Not m_blnHideHelpLink
        picIONGuy.Visible = Not m_blnHideIONGuy
        upbNext.Visible = Not m_blnHideNavigationButtons
        upbBack.Visible = Not m_blnHideNavigationButtons And m_blnBackButtonVisible
    End Sub

    Private Sub UniverseSimpleContainer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The host's Handles clauses attach when its designer assigns the field, which is before
        ' the control is loaded.
        lnkCancel.Visible = CancelClickedEvent IsNot Nothing
    End Sub

    Private Sub upbBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbBack.Click
        RaiseEvent BackClicked()
    End Sub

    Private Sub upbNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbNext.Click
        RaiseEvent NextClicked()
    End Sub

    Private Sub lnkHelp_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkHelp.LinkClicked
        RaiseEvent HelpClicked()
    End Sub

    Private Sub lnkCancel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCancel.LinkClicked
        RaiseEvent CancelClicked()
    End Sub

End Class
