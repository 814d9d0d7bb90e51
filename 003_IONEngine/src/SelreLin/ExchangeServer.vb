' Holds one server's name, a path string and its storage groups, kept in a StorageGroupCollection
' keyed by group name. Callers fill the properties and add groups themselves; the class only
' stores them.
Imports Microsoft.Win32

Namespace SelreLin
     Public Class ExchangeServer
         Private m_objStorageGroupCollection As StorageGroupCollection
         Private m_strServerName As String
         Private m_strPath As String

         Property StorageGroups() As StorageGroupCollection
             Get
                 Return m_objStorageGroupCollection
             End Get
             Set(ByVal value As StorageGroupCollection)
                 m_objStorageGroupCollection = value
             End Set
         End Property
         Property ServerName() As String
             Get
                 Return m_strServerName
             End Get
             Set(ByVal Value As String)
                 m_strServerName = Value
             End Set
         End Property
         Property Path() As String
             Get
                 Return m_strPath
             End Get
             Set(ByVal Value As String)
                 m_strPath = Value
             End Set
         End Property

         Public Sub New()
             ' Creating the collection here means StorageGroups is never Nothing right after
             ' construction, though its setter can still replace it.
             m_objStorageGroupCollection = New StorageGroupCollection
         End Sub

     End Class

End Namespace
