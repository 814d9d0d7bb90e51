Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' The engine's user settings: when it last sent each of its periodic updates and checks. A date
    ''' in 1900 means "never", so every check runs at the first start.
    ''' </summary>
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("1900-01-01 00:00:00")> _
        Public Property LastDriveInfoUpdate() As Date
            Get
                Return CType(Me("LastDriveInfoUpdate"), Date)
            End Get
            Set(ByVal value As Date)
                Me("LastDriveInfoUpdate") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("1900-01-01 00:00:00")> _
        Public Property LastIPupdateSent() As Date
            Get
                Return CType(Me("LastIPupdateSent"), Date)
            End Get
            Set(ByVal value As Date)
                Me("LastIPupdateSent") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("1900-01-01 00:00:00")> _
        Public Property LastLicenseCheck() As Date
            Get
                Return CType(Me("LastLicenseCheck"), Date)
            End Get
            Set(ByVal value As Date)
                Me("LastLicenseCheck") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("1900-01-01 00:00:00")> _
        Public Property LastRemoteStationUpdate() As Date
            Get
                Return CType(Me("LastRemoteStationUpdate"), Date)
            End Get
            Set(ByVal value As Date)
                Me("LastRemoteStationUpdate") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("1900-01-01 00:00:00")> _
        Public Property LastUpdateCheck() As Date
            Get
                Return CType(Me("LastUpdateCheck"), Date)
            End Get
            Set(ByVal value As Date)
                Me("LastUpdateCheck") = value
            End Set
        End Property

    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.My.MySettings
            Get
                Return Global.My.MySettings.Default
            End Get
        End Property

    End Module

End Namespace
