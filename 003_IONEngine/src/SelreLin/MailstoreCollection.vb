' Keeps Mailstore objects keyed by each store's MailstoreName at the moment it is added. They can
' be read by position or by name, and removed either way. Only this assembly can add, remove or
' test for a store, but anyone can read one.
Imports Microsoft.Win32

Namespace SelreLin
    Public Class MailstoreCollection
        Inherits Specialized.NameObjectCollectionBase

        Friend Sub New()
            MyBase.BaseClear()
        End Sub

        Friend Overloads Sub Add(ByVal objMailstore As Mailstore)
            ' Renaming a store later does not re-key its entry. A second store with the same name
            ' becomes another entry, and name lookups return the first.
            MyBase.BaseAdd(objMailstore.MailstoreName, objMailstore)

        End Sub

        Default Overloads ReadOnly Property Item(ByVal intIndex As Integer) As Mailstore
            Get
                Try
                    ' An index outside 0 to Count - 1 makes BaseGet throw, which becomes Nothing
                    ' here.
                    Return MyBase.BaseGet(intIndex)
                Catch ex As Exception
                    Return Nothing
                End Try

            End Get
        End Property

        Default Overloads ReadOnly Property Item(ByVal strMailstoreName As String) As Mailstore
            Get
                Try
                    ' An unknown name yields Nothing rather than an exception.
                    Return MyBase.BaseGet(strMailstoreName)
                Catch ex As Exception
                    Throw ex
                End Try

            End Get
        End Property

        Friend Overloads Sub Remove(ByVal intIndex As Integer)
            Try
                MyBase.BaseRemoveAt(intIndex)
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        Friend Overloads Sub Remove(ByVal strMailstoreName As String)
            Try
                ' Removes every entry under this name, so all duplicates go at once.
                MyBase.BaseRemove(strMailstoreName)
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Checks if an element exists in the collection
        ''' </summary>
        ''' <param name="strMailstoreName">The unique name of the mailstore</param>
        ''' <returns>Boolean - True if the mailstore exists, otherwise false</returns>
        Friend Overloads Function Contains(ByVal strMailstoreName As String) As Boolean
            Try
                Dim obj As Mailstore = Me.Item(strMailstoreName)

                ' False both for an unknown name and for an entry stored as Nothing.
                Return If(obj Is Nothing, False, True)
            Catch ex As Exception
                ' The object could not be found
                Return False

            End Try
        End Function

    End Class
End Namespace
