' Holds the settings for restoring one database: the source database and backup file, the
' destination server and database, and either the NT authentication flag or a user name and
' password. It only stores values and runs no checks, so the strings stay Nothing and
' UseNTAuthentication stays False until they are set.
Namespace ION_Engine
Friend Class DatabaseRestoreInfo

#Region "Private Variables"

    Private m_strSourceDatabaseName As String
    Private m_strPathToBackupFile As String
    Private m_strDestinationServer As String
    Private m_strDestinationDatabase As String
    Private m_blnUseNTAuthentication As Boolean
    Private m_strUserName As String
    Private m_strPassword As String

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' DatabaseRestoreInfoCollection.Add builds each key as DestinationServer &amp; "\" &amp;
    ''' SourceDatabaseName, for example SRV1\Sales. A lookup by server and database must therefore
    ''' pass this source name, not DestinationDatabase.
    ''' </summary>
    Friend Property SourceDatabaseName() As String
        Get
            Return m_strSourceDatabaseName
        End Get
        Set(ByVal value As String)
            m_strSourceDatabaseName = value
        End Set
    End Property

    Friend Property PathToBackupFile() As String
        Get
            Return m_strPathToBackupFile
        End Get
        Set(ByVal value As String)
            m_strPathToBackupFile = value
        End Set
    End Property

    ''' <summary>
    ''' The collection builds its key once, in Add. Changing this value or SourceDatabaseName
    ''' afterwards leaves the entry under its old key.
    ''' </summary>
    Friend Property DestinationServer() As String
        Get
            Return m_strDestinationServer
        End Get
        Set(ByVal value As String)
            m_strDestinationServer = value
        End Set
    End Property

    Friend Property DestinationDatabase() As String
        Get
            Return m_strDestinationDatabase
        End Get
        Set(ByVal value As String)
            m_strDestinationDatabase = value
        End Set
    End Property

    Friend Property UserName() As String
        Get
            Return m_strUserName
        End Get
        Set(ByVal value As String)
            m_strUserName = value
        End Set
    End Property

    Friend Property Password() As String
        Get
            Return m_strPassword
        End Get
        Set(ByVal value As String)
            m_strPassword = value
        End Set
    End Property

    Friend Property UseNTAuthentication() As Boolean
        Get
            Return m_blnUseNTAuthentication
        End Get
        Set(ByVal value As Boolean)
            m_blnUseNTAuthentication = value
        End Set
    End Property

#End Region

End Class
End Namespace
