Imports Microsoft.Win32

Namespace SelreLin
    ''' <summary>
    ''' A named mail store. It holds a reference back to its storage group, which it does not add
    ''' itself to.
    ''' </summary>
    Public Class Mailstore
        Private m_strMailstoreName As String
        Private m_objStorageGroup As StorageGroup

#Region "Properties"
        ''' <summary>
        ''' Gets or sets the mailstore name
        ''' </summary>
        ''' <value>String - a reference to the mailstore name</value>
        Property MailstoreName() As String
            Get
                Return m_strMailstoreName
            End Get
            Set(ByVal Value As String)
                ' Renaming after the store has been added to a MailstoreCollection does not change
                ' the key it was stored under. Name lookups still use the old name.
                m_strMailstoreName = Value
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the storage group the mailstore belongs to
        ''' </summary>
        ''' <value>StorageGroupObject</value>
        Property StorageGroupParent() As StorageGroup
            Get
                Return m_objStorageGroup
            End Get
            Set(ByVal Value As StorageGroup)
                m_objStorageGroup = Value
            End Set
        End Property
#End Region

        ''' <summary>
        ''' Creates a new instance of the Mailstore object
        ''' </summary>
        ''' <param name="objStorageGroupParent">The Parent StorageGroup object</param>
        ''' <param name="strMailstoreName">The mailstore name</param>
        Public Sub New(ByVal objStorageGroupParent As StorageGroup, Optional ByVal strMailstoreName As String = "")
            ' The parent is taken as given and may be Nothing. The name defaults to an empty
            ' string.
            Me.StorageGroupParent = objStorageGroupParent
            Me.MailstoreName = strMailstoreName
        End Sub

    End Class

End Namespace
