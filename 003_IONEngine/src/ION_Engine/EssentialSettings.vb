' Holds the engine's ports, timeouts and update frequencies in Integer fields behind Friend
' properties, and loads and saves them under the local machine registry hive. The constructor
' calls RefreshSettings, and SaveSettings makes the same choice: with no remote station held,
' values are read from or written to the local registry, and otherwise the remote methods build a
' registry request message through MessageTranslator for a connected station. The shared helpers
' read or write the station ID and read the DB timeout without needing an instance. Missing values
' fall back to fixed defaults, and any failure during the local read logs an error and resets
' every setting to its default.
Imports Microsoft.Win32

Namespace ION_Engine
Public Class EssentialSettings

#Region "Class Fields - Private"

    ''' <summary>
    ''' These value names are read and written under SOFTWARE\TalroTix\ION\Settings, except Station
    ''' ID, which lives one level up under SOFTWARE\TalroTix\ION.
    ''' </summary>
    Const m_strREG_SERVICE_PORT As String = "Service Port"
    Const m_strREG_CLIENT_PORT As String = "Client Port"
    Const m_strREG_STATION_ID As String = "Station ID"
    Const m_strREG_COMM_TIMEOUT As String = "Comm Timeout"
    Const m_strREG_DB_TIMEOUT As String = "DB Timeout"
    Const m_strREG_SQL_TIMEOUT As String = "SQL Timeout"
    Const m_strREG_OUTLOOK_TIMEOUT As String = "Outlook Timeout"
    Const m_strREG_IP_UPDATE_FREQUENCY As String = "IP Update Frequency"
    Const m_strREG_REMOTE_STATION_UPDATE_FREQUENCY As String = "Remote Station Update Frequency"

    ''' <summary>
    ''' When Nothing, RefreshSettings and SaveSettings use the local registry; otherwise they take
    ''' the remote path, which requires this station to be connected.
    ''' </summary>
    Private m_rmsIONengine As RemoteStation

    Private m_intServicePort As Integer
    Private m_intClientPort As Integer
    Private m_intCommTimeout As Integer
    Private m_intDbTimeout As Integer
    Private m_intSQLTimeout As Integer
    Private m_intOutlookTimeout As Integer
    Private m_intIPupdateFrequency As Integer
    Private m_intRemoteStationUpdateFrequency As Integer

#End Region

#Region "Class Fields - Friend"

    Friend Property ClientPort() As Integer
        Get
            ClientPort = m_intClientPort
        End Get
        Set(ByVal Value As Integer)
            m_intClientPort = Value
        End Set
    End Property

    Friend Property ServicePort() As Integer
        Get
            ServicePort = m_intServicePort
        End Get
        Set(ByVal Value As Integer)
            m_intServicePort = Value
        End Set
    End Property

    Friend Property CommTimeout() As Integer
        Get
            CommTimeout = m_intCommTimeout
        End Get
        Set(ByVal Value As Integer)
            m_intCommTimeout = Value
        End Set
    End Property

    Friend Property DbTimeout() As Integer
        Get
            DbTimeout = m_intDbTimeout
        End Get
        Set(ByVal Value As Integer)
            m_intDbTimeout = Value
        End Set
    End Property

    Friend Property SqlTimeout() As Integer
        Get
            SqlTimeout = m_intSQLTimeout
        End Get
        Set(ByVal Value As Integer)
            m_intSQLTimeout = Value
        End Set
    End Property

    Friend Property OutlookTimeout() As Integer
        Get
            OutlookTimeout = m_intOutlookTimeout
        End Get
        Set(ByVal Value As Integer)
            m_intOutlookTimeout = Value
        End Set
    End Property

    Friend Property IPupdateFrequency() As Integer
        Get
            IPupdateFrequency = m_intIPupdateFrequency
        End Get
        Set(ByVal Value As Integer)
            m_intIPupdateFrequency = Value
        End Set
    End Property

    Friend Property RemoteStationupdateFrequency() As Integer
        Get
            RemoteStationupdateFrequency = m_intRemoteStationUpdateFrequency
        End Get
        Set(ByVal Value As Integer)
            m_intRemoteStationUpdateFrequency = Value
        End Set
    End Property

#End Region

#Region "Class Methods - Friend"

    ''' <summary>
    ''' The field m_rmsIONengine is still Nothing here, so construction always takes the local
    ''' registry path and the properties hold stored or default values once New returns.
    ''' </summary>
    Friend Sub New()
        MyBase.New()

        RefreshSettings()

    End Sub

    ''' <summary>
    ''' Opens the key read-only, one level above Settings. A missing key or a missing value gives 0,
    ''' and a stored value that is not numeric makes CInt throw to the caller.
    ''' </summary>
    Friend Shared Function GetLocalStationID() As Integer
        Dim regKey As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\TalroTix\ION", False)
        If regKey IsNot Nothing Then
            Return CInt(regKey.GetValue(m_strREG_STATION_ID, 0).ToString)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' CreateSubKey opens or creates the key with write access, so a caller without rights to
    ''' HKEY_LOCAL_MACHINE gets the exception. An Integer passed to SetValue is stored as a DWORD.
    ''' </summary>
    Friend Shared Sub SetLocalStationID(ByVal intID As Integer)
        Dim regKey As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\TalroTix\ION")
        regKey.SetValue(m_strREG_STATION_ID, intID)
    End Sub

    ''' <summary>
    ''' A missing key returns 0, but a present key without a DB Timeout value returns 30, so callers
    ''' can get either number when nothing is stored.
    ''' </summary>
    Friend Shared Function GetDBcommandTimeout() As Integer
        Dim regKey As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\TalroTix\ION\Settings", False)
        If regKey IsNot Nothing Then
            Return CInt(regKey.GetValue(m_strREG_DB_TIMEOUT, 30).ToString)
        Else
            Return 0
        End If
    End Function

    Friend Sub RefreshSettings()

        If m_rmsIONengine Is Nothing Then
            'This is the local machine so we do not need to load the settings through the network
            GetSettingsLocal()
        Else
            'We need to retrieve the settings via the connection
            GetSettingsRemote()
        End If

    End Sub

#End Region

#Region "Class Methods - Private"
    ''' <summary>
    ''' The key is opened through CreateSubKey, so it is created if absent, and this needs write
    ''' access even though the method only reads.
    ''' </summary>
    Private Sub GetSettingsLocal()
        'This because when running IonDiag from somewhere other than where the config files are
        'located, it does not recognise the values set in the registry by the OCX
        Try
            Dim regKey As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\TalroTix\ION\Settings")

            ' Each read goes default, then ToString, then CInt. For example, an absent Service
            ' Port gives 9090, then "9090", then 9090. A stored "abc" makes CInt throw, and the
            ' Catch handles it.
            ServicePort = CInt(regKey.GetValue(m_strREG_SERVICE_PORT, 9090).ToString)
            ClientPort = CInt(regKey.GetValue(m_strREG_CLIENT_PORT, 21564).ToString)

            CommTimeout = CInt(regKey.GetValue(m_strREG_COMM_TIMEOUT, 7).ToString)
            DbTimeout = CInt(regKey.GetValue(m_strREG_DB_TIMEOUT, 30).ToString)
            OutlookTimeout = CInt(regKey.GetValue(m_strREG_OUTLOOK_TIMEOUT, 60).ToString)
            SqlTimeout = CInt(regKey.GetValue(m_strREG_SQL_TIMEOUT, 60).ToString)
            IPupdateFrequency = CInt(regKey.GetValue(m_strREG_IP_UPDATE_FREQUENCY, 60).ToString)
            RemoteStationupdateFrequency = CInt(regKey.GetValue(m_strREG_REMOTE_STATION_UPDATE_FREQUENCY, 24 * 60).ToString)
        Catch ex As Exception
            Dim strMessage As String
            strMessage = "Error retrieving values from registry. This is usually a permissions issue (Values now set to default) - " & ex.Message
            ' Every property is reset below, so any values read before the failure are
            ' overwritten.
            g_objLogger.Log(strMessage, EventLogEntryType.Error)
            ' set default values here
            ServicePort = 9090
            CommTimeout = 7 '7 seconds
            DbTimeout = 30 'Accept the default SQL command timeout (30 seconds)
            ClientPort = 21564
            SqlTimeout = 60
            OutlookTimeout = 60
            IPupdateFrequency = 60
            RemoteStationupdateFrequency = 24 * 60
        End Try
    End Sub

    Private Sub GetSettingsRemote()
        ' RefreshSettings only calls this when the station is not Nothing, so on that path it is
        ' the Connected check that decides whether this throws.
        If m_rmsIONengine Is Nothing OrElse Not m_rmsIONengine.Connected Then Throw New Exception("Cannot retrieve remote registry settings because no connection is established")

        ' A VB bound of 7 gives eight elements, indices 0 to 7. Only slots 5 and 6 are filled in.
        Dim arrRegistryValues(7) As MessageTranslator.rgValueInfo

        ' The data strings "7" and "30" are the same defaults that the local read uses for these
        ' two values.
        arrRegistryValues(5).strValueName = m_strREG_COMM_TIMEOUT
        arrRegistryValues(5).strValueData = "7"
        arrRegistryValues(6).strValueName = m_strREG_DB_TIMEOUT
        arrRegistryValues(6).strValueData = "30"

        ' This is the full hive-qualified path as a string, unlike the local methods, which pass a
        ' path relative to Registry.LocalMachine.
        Dim strRegKey As String = "HKEY_LOCAL_MACHINE\SOFTWARE\TalroTix\ION\Settings"

        Dim strMessage As String = MessageTranslator.CreateRegistryValueRequest(strRegKey, arrRegistryValues)

        Dim intTransmissionID As Integer = MessageTranslator.GetRandomTransmissionID
    End Sub

    ''' <summary>
    ''' Writes all eight current property values as integers, creating the key if needed. There is
    ''' no Try here, so failures reach the SaveSettings caller. Station ID is written only by
    ''' SetLocalStationID.
    ''' </summary>
    Private Sub SaveSettingsLocal()
        Dim regKey As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\TalroTix\ION\Settings")
        regKey.SetValue(m_strREG_SERVICE_PORT, ServicePort)
        regKey.SetValue(m_strREG_CLIENT_PORT, ClientPort)
        regKey.SetValue(m_strREG_COMM_TIMEOUT, CommTimeout)
        regKey.SetValue(m_strREG_DB_TIMEOUT, DbTimeout)
        regKey.SetValue(m_strREG_SQL_TIMEOUT, SqlTimeout)
        regKey.SetValue(m_strREG_OUTLOOK_TIMEOUT, OutlookTimeout)
        regKey.SetValue(m_strREG_IP_UPDATE_FREQUENCY, IPupdateFrequency)
        regKey.SetValue(m_strREG_REMOTE_STATION_UPDATE_FREQUENCY, RemoteStationupdateFrequency)
    End Sub

    Private Sub SaveSettingsRemote()
        If m_rmsIONengine Is Nothing OrElse Not m_rmsIONengine.Connected Then Throw New Exception("Cannot retrieve remote registry settings because no connection is established")

        Dim arrRegistryValues(7) As MessageTranslator.rgValueInfo

        ' Unlike GetSettingsRemote, slots 5 and 6 carry the current CommTimeout and DbTimeout
        ' converted to strings rather than fixed defaults.
        arrRegistryValues(5).strValueName = m_strREG_COMM_TIMEOUT
        arrRegistryValues(5).strValueData = CommTimeout.ToString
        arrRegistryValues(6).strValueName = m_strREG_DB_TIMEOUT
        arrRegistryValues(6).strValueData = DbTimeout.ToString

        Dim strRegKey As String = "HKEY_LOCAL_MACHINE\SOFTWARE\TalroTix\ION\Settings"

        Dim strMessage As String = MessageTranslator.CreateRegistryUpdateRequest(strRegKey, arrRegistryValues)

        Dim intTransmissionID As Integer = MessageTranslator.GetRandomTransmissionID
    End Sub
#End Region

#Region "Class Methods - Friend"
    ''' <summary>
    ''' Uses the same test as RefreshSettings, so loading and saving always target the same place
    ''' for a given station field.
    ''' </summary>
    Friend Sub SaveSettings()
        If m_rmsIONengine Is Nothing Then
            'We are saving to the local machine so we do not need a connection to save the settings
            SaveSettingsLocal()
        Else
            'We need to save the setting via the connection
            SaveSettingsRemote()
        End If
    End Sub
#End Region

End Class
End Namespace
