' Holds the wizard form's connection objects; WithEvents lets the form handle their events.
Partial Public Class frmWizardGUI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared, so every instance of this form uses one collection.
    ''' </summary>
    Shared m_colMessageReplies As New RemoteStation.MessageReplyCollection

    Dim WithEvents m_objOutlook As Outlook

    Private WithEvents m_locLocalStation As LocalStation

End Class
