Imports Microsoft.Win32

Namespace SelreLin
    ''' <summary>
    ''' Storage groups keyed by StorageGroupName. The base default constructor makes the keys
    ''' case-insensitive, so "SG1" and "sg1" find the same group.
    ''' </summary>
    Public Class StorageGroupCollection
        Inherits Specialized.NameObjectCollectionBase

        Friend Sub New()
            ' The new collection is already empty. After this call Count is 0.
            MyBase.BaseClear()
        End Sub

        ''' <summary>
        ''' Adds an element to the collection
        ''' </summary>
        ''' <param name="objStorageGroup">A reference to the element to be added to the collection</param>
        Friend Overloads Sub Add(ByVal objStorageGroup As StorageGroup)
            ' The name is copied as the key at this moment. Adding a second group with the same
            ' name keeps both, and a name lookup returns the first one added. A Nothing group
            ' throws before anything is added.
            MyBase.BaseAdd(objStorageGroup.StorageGroupName, objStorageGroup)

        End Sub

        ''' <summary>
        ''' Gets an element in the collection by its index
        ''' </summary>
        ''' <param name="intIndex">The index of the element</param>
        ''' <value>The element in the collection to be retrieved</value>
        ''' <returns>StorageGroup</returns>
        Default Overloads ReadOnly Property Item(ByVal intIndex As Integer) As StorageGroup
            Get
                Try
                    ' An out-of-range index, for example 3 when Count is 3, returns Nothing
                    ' instead of raising an exception.
                    Return MyBase.BaseGet(intIndex)
                Catch ex As Exception
                    Return Nothing
                End Try

            End Get
        End Property

        ''' <summary>
        ''' Gets an element from the collection by its unique name
        ''' </summary>
        ''' <param name="strStorageGroupName">The unique name of the storage group</param>
        ''' <value>The element in the collection to be retrieved</value>
        ''' <returns>StorageGroup</returns>
        Default Overloads ReadOnly Property Item(ByVal strStorageGroupName As String) As StorageGroup
            Get
                Try
                    ' An unknown name returns Nothing. Callers must check for Nothing rather than
                    ' catch.
                    Return MyBase.BaseGet(strStorageGroupName)
                Catch ex As Exception
                    Throw ex
                End Try

            End Get
        End Property

        ''' <summary>
        ''' Removes an element from the collection by its index
        ''' </summary>
        ''' <param name="intIndex">Identifies the index of the element to be removed</param>
        Friend Overloads Sub Remove(ByVal intIndex As Integer)
            Try
                ' Unlike Item, an out-of-range index here raises an exception to the caller.
                MyBase.BaseRemoveAt(intIndex)
            Catch ex As Exception
                Throw ex
            End Try
        End Sub


        ''' <summary>
        ''' Removes an element from the collection
        ''' </summary>
        ''' <param name="strStorageGroupName">Identifies the element that is to be removed from the collection</param>
        Friend Overloads Sub Remove(ByVal strStorageGroupName As String)
            Try
                ' Every entry with this name is removed, duplicates included. An unknown name is
                ' not an error.
                MyBase.BaseRemove(strStorageGroupName)
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Checks if an element exists in the collection
        ''' </summary>
        ''' <param name="strStorageGroupName">The unique name of the storage group</param>
        ''' <returns>Boolean - True if the storage group exists, otherwise false</returns>
        Friend Overloads Function Contains(ByVal strStorageGroupName As String) As Boolean
            Try
                Dim obj As StorageGroup = Me.Item(strStorageGroupName)

                ' Item returns Nothing for an unknown name, so this is the usual path to False.
                Return If(obj Is Nothing, False, True)
            Catch ex As Exception
                ' The object could not be found
                Return False

            End Try
        End Function

    End Class
End Namespace
