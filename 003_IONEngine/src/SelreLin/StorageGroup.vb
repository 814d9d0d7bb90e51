Imports Microsoft.Win32

Namespace SelreLin
    ''' <summary>
    ''' A named storage group that owns its MailstoreCollection. ExchangeServerParent stays Nothing
    ''' until assigned.
    ''' </summary>
    Public Class StorageGroup
        Private m_objServer As ExchangeServer
        Private m_objMailstoreCollection As MailstoreCollection
        Private m_strGroupName As String

#Region "Properties"
        ''' <summary>
        ''' Gets or sets the storage group name
        ''' </summary>
        Property StorageGroupName() As String
            Get
                Return m_strGroupName
            End Get
            Set(ByVal Value As String)
                ' Renaming after the group has been added to a StorageGroupCollection does not
                ' change its lookup key.
                m_strGroupName = Value
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the mailstore collection
        ''' </summary>
        ''' <value>MailstoreCollection</value>
        Property Mailstorees() As MailstoreCollection
            Get
                Return m_objMailstoreCollection
            End Get
            Set(ByVal Value As MailstoreCollection)
                m_objMailstoreCollection = Value
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the parent Exchange Server object
        ''' </summary>
        ''' <value>ExchangeServer</value>
        Property ExchangeServerParent() As ExchangeServer
            Get
                Return m_objServer
            End Get
            Set(ByVal Value As ExchangeServer)
                m_objServer = Value
            End Set
        End Property
#End Region

        ''' <summary>
        ''' Creates a new instance of the StorageGroup object
        ''' </summary>
        Public Sub New()
            ' Created here so Mailstorees is not Nothing for either constructor.
            m_objMailstoreCollection = New MailstoreCollection
        End Sub


        Public Sub New(ByVal strStorageGroupName As String)
            ' Runs the parameterless constructor first so the mail store collection also exists
            ' for named groups.
            Me.New()
            Me.StorageGroupName = strStorageGroupName
        End Sub

    End Class

End Namespace
