Imports System
Imports System.Collections.Specialized
Imports System.Security.Cryptography

Namespace ION_Engine

Public Class RemoteStationCollection
	Inherits NameObjectCollectionBase

	Friend Sub New()
		MyBase.New()
		MyBase.BaseClear()
	End Sub

	' Add remote station to collection of remote stations that are added to this local station
	Friend Overloads Sub Add(ByVal objRemoteStation As RemoteStation)
		' NameObjectCollectionBase accepts a duplicate key; a lookup by key then returns the first
		' entry stored under it.
		MyBase.BaseAdd(objRemoteStation.IPAddress & "|" & CStr(objRemoteStation.Port), objRemoteStation)
	End Sub

	' Add remote station to collection of remote stations that are added to this local station
	Friend Overloads Sub Add(ByVal objLocalStation As LocalStation, ByVal strIPAddress As String, ByVal intPort As Int32)
		' The new station's buffer sizes are taken from the local station's server.
		Dim objRemoteStation As New RemoteStation(objLocalStation, strIPAddress, intPort, objLocalStation.Server.SendBufferSize, objLocalStation.Server.ReceiveBufferSize)
		Add(objRemoteStation)
	End Sub

	Default Public ReadOnly Property Item(ByVal intIndex As Int32) As RemoteStation
		Get
			Try
				' An out-of-range index makes BaseGet throw, and that is turned into Nothing.
				Return CType(MyBase.BaseGet(intIndex), RemoteStation)
			Catch ex As Exception
				Return Nothing
			End Try
		End Get
	End Property


	Default Public ReadOnly Property Item(ByVal strIPAddress As String, ByVal intPort As Int32) As RemoteStation
		Get
			' An absent key yields Nothing rather than an exception.
			Return CType(MyBase.BaseGet(strIPAddress & "|" & intPort.ToString), RemoteStation)
		End Get
	End Property

	Friend Overloads Sub Remove(ByVal intIndex As Int32)
		MyBase.BaseRemoveAt(intIndex)
	End Sub

	Friend Overloads Sub Remove(ByVal strIPAddress As String, ByVal intPort As Int32)
		MyBase.BaseRemove(strIPAddress & "|" & CStr(intPort))
	End Sub

	''' <summary>
	''' Returns True only when a station is stored under the address and port.
	''' </summary>
	Friend Overloads Function Contains(ByVal strIPAddress As String, ByVal intPort As Int32) As Boolean

		Try
			Dim objRemoteStation As RemoteStation = Me(strIPAddress, intPort)
			If objRemoteStation Is Nothing = False Then
				Return True
			Else
				Return False
			End If
		Catch ex As Exception
			Return False
		End Try
	End Function


End Class

End Namespace
