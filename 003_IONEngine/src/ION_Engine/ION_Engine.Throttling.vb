' Keeps the engine's bandwidth throttle in step with the global settings, and holds a keyed store
' of receive records. When the global settings change, the handler saves the service port,
' rebuilds the throttle structure from the settings, then updates the throttles of connected
' stations. The record collection keys each record by remote station ID and backup record ID
' joined with a hyphen, so add, lookup and removal by that pair all reach the same entry.
Imports System.Net.Sockets
Imports System.Xml.XPath
Imports System.Timers
Imports Dart.PowerTCP.Zip

Namespace ION_Engine
Partial Public Class ION_Engine

#Region "Declarations"

  Private Delegate Sub GlobalSettingsUpdatedEventHandler()
  'Bandwidth throttle
  Private Structure TransferCompletionMessage
    Friend intBackupRecordID As Int32
    Friend intStationID As Int32
    Friend dteEndDate As DateTime
    Friend enmStatus As ReceiveRecords.ReceiveRecordStatuses
    Friend strMessage As String
  End Structure
  Friend Structure FileChunkMessage
    Friend blnFailedFile As Boolean
    Friend stcTF As MessageTranslator.TransferFileChunk
    Friend stcFF As MessageTranslator.TransferFileFailed
    Friend intStationID As Int32
  End Structure
  Private Structure BandwidthThrottleInfo
    Friend Enabled As Boolean
    Friend KBSLimit As Int32
    Friend ScheduleEnabled As Boolean
    Friend ThrottleStart As Date
    Friend ThrottleEnd As Date
    Friend Monday As Boolean
    Friend Tuesday As Boolean
    Friend Wednesday As Boolean
    Friend Thursday As Boolean
    Friend Friday As Boolean
    Friend Saturday As Boolean
    Friend Sunday As Boolean
  End Structure

#End Region

#Region "Throttle Updater"

  ''' <summary>
  ''' A throttle value of zero or below only clears Enabled and leaves the other fields as they
  ''' were. Day flags come from case-insensitive substring matches. Tuesday and Thursday, and
  ''' Saturday and Sunday, need two letters to tell them apart. For example, "Mon,Thu" sets Monday
  ''' and Thursday.
  ''' </summary>
  Private Sub UpdateBandwidthStructure()
    If m_objGlobalSettings.ThrottleValue <= 0 Then
      m_stcBandwidthThrottleInfo.Enabled = False
    Else
      m_stcBandwidthThrottleInfo.Enabled = True
      m_stcBandwidthThrottleInfo.KBSLimit = m_objGlobalSettings.ThrottleValue
      m_stcBandwidthThrottleInfo.ScheduleEnabled = m_objGlobalSettings.ThrottleScheduled
      m_stcBandwidthThrottleInfo.Monday = m_objGlobalSettings.ThrottleDays.ToLower.Contains("m")
      m_stcBandwidthThrottleInfo.Tuesday = m_objGlobalSettings.ThrottleDays.ToLower.Contains("tu")
      m_stcBandwidthThrottleInfo.Wednesday = m_objGlobalSettings.ThrottleDays.ToLower.Contains("w")
      m_stcBandwidthThrottleInfo.Thursday = m_objGlobalSettings.ThrottleDays.ToLower.Contains("th")
      m_stcBandwidthThrottleInfo.Friday = m_objGlobalSettings.ThrottleDays.ToLower.Contains("f")
      m_stcBandwidthThrottleInfo.Saturday = m_objGlobalSettings.ThrottleDays.ToLower.Contains("sa")
      m_stcBandwidthThrottleInfo.Sunday = m_objGlobalSettings.ThrottleDays.ToLower.Contains("su")
      m_stcBandwidthThrottleInfo.ThrottleStart = m_objGlobalSettings.ThrottleStart
      m_stcBandwidthThrottleInfo.ThrottleEnd = m_objGlobalSettings.ThrottleEnd
    End If
  End Sub

#End Region

#Region "Global Setting Events"

  ''' <summary>
  ''' Steps run in order inside one Try, so a failure while saving the port skips the throttle
  ''' rebuild and the station update. The error is logged, not rethrown.
  ''' </summary>
  Private Sub ION_Engine_GlobalSettingsUpdated() Handles Me.GlobalSettingsUpdated
    Try
      m_objEssentialSettings.ServicePort = m_objGlobalSettings.ServicePort
      m_objEssentialSettings.SaveSettings()
      Me.UpdateBandwidthStructure()

      'Update throttles for all connected stations
      Me.UpdateRemoteStationThrottles()
    Catch ex As Exception
      g_objLogger.Log(ex, "Global Setting updated event")
    End Try
  End Sub

#End Region

End Class

Friend Class ReceiveRecordCollection
  Inherits Specialized.NameObjectCollectionBase

  Friend Sub New()
    MyBase.BaseClear()
  End Sub

  Friend Sub Add(ByVal objRR As ReceiveRecords)
    ' Station 7 with backup record 42 gives the key "7-42". The base collection accepts a repeated
    ' key, and a lookup by key returns the first entry added with it.
    MyBase.BaseAdd(objRR.RemoteStationID & "-" & objRR.BackupRecordID, objRR)
  End Sub

  Default Public ReadOnly Property Item(ByVal intIndex As Integer) As ReceiveRecords
    Get
      Try
        ' An index outside the collection returns Nothing rather than raising an error.
        Return CType(MyBase.BaseGet(intIndex), ReceiveRecords)
      Catch ex As Exception
        Return Nothing
      End Try
    End Get
  End Property

  Default Public ReadOnly Property Item(ByVal intStationID As Integer, ByVal intBackupRecordID As Integer) As ReceiveRecords
    Get
      Try
        Return CType(MyBase.BaseGet(intStationID & "-" & intBackupRecordID), ReceiveRecords)
      Catch ex As Exception
        Throw ex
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

  Friend Sub Remove(ByVal intStationID As Integer, ByVal intBackupRecordID As Integer)
    Try
      ' BaseRemove drops every entry stored under the key, so duplicates added for the same pair
      ' go together.
      MyBase.BaseRemove(intStationID & "-" & intBackupRecordID)
    Catch ex As Exception
      Throw ex
    End Try
  End Sub

  ''' <summary>
  ''' Returns False both when no entry has the key and when the lookup throws.
  ''' </summary>
  Friend Function Contains(ByVal intStationID As Int32, ByVal intBackupRecordID As Int32) As Boolean
    Try
      Dim objRR As ReceiveRecords = Me.Item(intStationID, intBackupRecordID)
      If objRR Is Nothing Then Return False
      Return True
    Catch
      Return False
    End Try
  End Function

End Class
End Namespace
