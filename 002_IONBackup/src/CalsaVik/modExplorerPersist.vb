' Keeps a list of named folder paths, each stored as a display-name and path pair. The collection
' files each pair under its display name, so callers can look entries up by position or by name,
' test whether a name is present, and remove entries.
Option Explicit On 
Option Strict On

Imports ION_Backup
Imports Microsoft.Win32
Imports System.Security
Imports System.IO

Namespace Global.CalsaVik
    Public Class SpecialFolder
        Private m_strDisplayName As String
        Private m_strPath As String

        Friend Property DisplayName() As String
            Get
                Return m_strDisplayName
            End Get
            Set(ByVal Value As String)
                m_strDisplayName = Value
            End Set
        End Property

        Friend Property Path() As String
            Get
                Return m_strPath
            End Get
            Set(ByVal Value As String)
                m_strPath = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Entries are keyed by display name in the base name-object collection, which also keeps them
    ''' in the order they were added, so both indexers reach the same entries.
    ''' </summary>
    Public Class SpecialFolderCollection
        Inherits Collections.Specialized.NameObjectCollectionBase

        Friend Sub New()
            MyBase.BaseClear()
        End Sub

        ''' <summary>
        ''' Adding a display name that is already present stores a second entry rather than
        ''' replacing the first.
        ''' </summary>
        Friend Sub Add(ByVal strDisplayName As String, ByVal strPath As String)
            Dim s As New SpecialFolder
            s.DisplayName = strDisplayName
            s.Path = strPath
            MyBase.BaseAdd(strDisplayName, s)
        End Sub

        ''' <summary>
        ''' An out-of-range index returns Nothing instead of throwing.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal intIndex As Integer) As SpecialFolder
            Get
                Try
                    Return CType(MyBase.BaseGet(intIndex), SpecialFolder)
                Catch ex As Exception
                    Return Nothing
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Finds the first entry filed under that name, or Nothing when no entry has it.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal strDisplayName As String) As SpecialFolder
            Get
                Try
                    Return CType(MyBase.BaseGet(strDisplayName), SpecialFolder)
                Catch ex As Exception
                    Return Nothing
                End Try
            End Get
        End Property

        Friend Sub Remove(ByVal intIndex As Integer)
            Try
                MyBase.BaseRemoveAt(intIndex)
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Removes every entry filed under that name.
        ''' </summary>
        Friend Sub Remove(ByVal strDisplayName As String)
            Try
                MyBase.BaseRemove(strDisplayName)
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Relies on the name indexer returning Nothing for an absent name; Add never stores
        ''' Nothing.
        ''' </summary>
        Friend Function Contains(ByVal StrDisplayName As String) As Boolean
            Try
                If Me(StrDisplayName) IsNot Nothing Then Return True Else Return False
            Catch ex As Exception
                Return False
            End Try
        End Function
    End Class
End Namespace
