Namespace ION_Engine
''' <summary>
''' Contains a list of DatabaseRestoreInfo objects, encapsulating the information
''' needed to restore each database that is being restored as part of a backup or file
''' restore operation.  It also allows that DatabaseRestoreInfo information to be accessed
''' via the ServerName/DatabaseName combination.
''' </summary>
''' <remarks></remarks>
Friend Class DatabaseRestoreInfoCollection
    Inherits Collections.Specialized.NameObjectCollectionBase

    Friend Sub New()
        BaseClear()
    End Sub

    Friend Sub Add(ByVal objDRI As DatabaseRestoreInfo)
        ' The key joins DestinationServer with SourceDatabaseName, not DestinationDatabase, so a
        ' lookup must pass the destination server and the source database name. An entry whose key
        ' already exists is still added, and a lookup by that key returns the first one added.
        ' Passing Nothing throws here, because the properties are read before BaseAdd.
        BaseAdd(objDRI.DestinationServer & "\" & objDRI.SourceDatabaseName, objDRI)
    End Sub

    Default Public ReadOnly Property Item(ByVal intIndex As Integer) As DatabaseRestoreInfo
        Get
            ' An index outside 0 to Count - 1 returns Nothing instead of throwing.
            Try
                Return DirectCast(BaseGet(intIndex), DatabaseRestoreInfo)
            Catch ex As System.Exception
                Return Nothing
            End Try
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal strServerName As String, ByVal strDatabase As String) As DatabaseRestoreInfo
        Get
            Try
                ' The default base constructor compares keys without regard to case, so SQL01 with
                ' Sales and sql01 with sales find the same entry. A missing key gives Nothing, not
                ' an exception.
                Return DirectCast(BaseGet(strServerName & "\" & strDatabase), DatabaseRestoreInfo)
            Catch ex As System.Exception
                Return Nothing
            End Try
        End Get
    End Property

    Friend Sub Remove(ByVal intIndex As Integer)
        ' Unlike Item, this does not catch, so an index out of range throws to the caller.
        BaseRemoveAt(intIndex)
    End Sub

    Friend Function Contains(ByVal strServerName As String, ByVal strDatabase As String) As Boolean
        Try
            If Me.Item(strServerName, strDatabase) IsNot Nothing Then
                Return True
            Else
                Return False
            End If
        Catch ex As System.Exception
            Return False
        End Try
    End Function
End Class
End Namespace
