Imports System.Collections.Generic
Imports Microsoft.Win32

Partial Public Class frmWizardGUI
    Inherits System.Windows.Forms.Form

#Region "Nested Types"

    ''' <summary>
    ''' Result of waiting for a reply or a connection (WaitForRemoteStationToBeConnected).
    ''' </summary>
    Friend Enum ReplyStates
        ''' <summary>
        ''' Starts at 1, so a ReplyStates variable left at its default value 0 equals neither
        ''' member.
        ''' </summary>
        Received = 1
        Timeout = 2
    End Enum

    ''' <summary>
    ''' How ConvertSecondsToTime words a number of seconds: General in words ("1 hour 2 minutes"),
    ''' Exact as hh:mm:ss.
    ''' </summary>
    Friend Enum TimeEstimateModes
        ''' <summary>
        ''' Also starts at 1, so the default 0 is neither mode.
        ''' </summary>
        General = 1
        Exact = 2
    End Enum

    ''' <summary>
    ''' What the minimize button does, in the order of cboSettingsMinimizeButtonAction's items.
    ''' </summary>
    Friend Enum MinimizeButtonActions
        ''' <summary>
        ''' The values are the combo box indexes, so SelectedIndex converts straight to a member and
        ''' back. The registry stores this same number. Reordering the combo items or these values
        ''' therefore changes the meaning of settings already saved.
        ''' </summary>
        ToSystemTray = 0
        Normal = 1
    End Enum

    Private Delegate Sub PopulateTextBoxWithMegaBytes_Delegate(ByVal txt As TextBox, ByVal lngBytes As Long)
    Private Delegate Sub UpdateTextBoxTextWithFormattedNumber_Delegate(ByVal txt As TextBox, ByVal lngNumber As Long)
    Private Delegate Sub PopulateListViewWithOutlookStores_DELEGATE(ByVal lvw As ListView, ByVal arlStores As ArrayList)

    ''' <summary>
    ''' The figures the Run Now tab shows for one job, kept while the job runs and until the tab
    ''' lets go of it. Filled by the engine's jb* notifications and the all-job-stats reply.
    ''' </summary>
    Friend Class JobProcessingStats

        ''' <summary>
        ''' Ready is 0, the value a new variable or field takes by default. HandleRestartRequest
        ''' treats Running and Paused as busy; every other state lets a restart go ahead.
        ''' </summary>
        Friend Enum JobProcessingStates
            Ready = 0
            Running = 1
            Paused = 2
            StoppedByUser = 3
            StoppedByError = 4
            Completed = 5
        End Enum

        ''' <summary>
        ''' The job name is the key that JobProcessingStatsCollection uses to find entries.
        ''' </summary>
        Private m_strJobName As String
        Private m_enmJobType As Job.JobTypes
        Private m_strDestination As String
        Private m_intOperationID As Integer
        Private m_dteStartTime As DateTime
        ''' <summary>
        ''' Not a constructor argument, so it stays DateTime.MinValue until EndTime is set.
        ''' </summary>
        Private m_dteEndTime As DateTime
        Private m_intTotalNumberOfFiles As Integer
        Private m_lngTotalFileSize As Long
        Private m_enmState As JobProcessingStates
        Private m_intFilesProcessed As Integer
        Private m_intFilesSkipped As Integer
        Private m_intErrors As Integer
        Private m_lngAmountProcessed As Long
        Private m_intOverallProgress As Integer
        Private m_intFileProgress As Integer
        Private m_lngEstimatedTimeRemaining As Long
        Private m_lngTransferRate As Long
        ''' <summary>
        ''' Not a constructor argument, so it starts at 0 until CurrentTransferRate is set.
        ''' TransferRate, by contrast, comes from the constructor.
        ''' </summary>
        Private m_lngCurrentTransferRate As Long
        Private m_decCompressionRatio As Decimal
        Private m_strStateMessage As String
        Private m_strCurrentlyProcessing As String
        Private m_intFilesVerified As Integer
        Private m_intFilesVerifyFailures As Integer
        Private m_intDatabasesProcessed As Integer
        ''' <summary>
        ''' Not a constructor argument, so it stays False until VerifyOn is set, whatever the verify
        ''' counters hold.
        ''' </summary>
        Private m_blnVerifyOn As Boolean

        ''' <summary>
        ''' The counters come in the order the Run Now tab lists them: files processed, skipped,
        ''' errors, bytes processed, overall and file progress, seconds remaining, transfer rate and
        ''' compression ratio; after the two texts come files verified, verify failures and databases.
        ''' Callers that know nothing yet pass Nothing or 0 for them.
        ''' </summary>
        Friend Sub New(ByVal strJobName As String, ByVal enmJobType As Job.JobTypes, ByVal strDestination As String, _
                       ByVal intOperationID As Integer, ByVal dteStartTime As DateTime, _
                       ByVal intTotalNumberOfFiles As Integer, ByVal lngTotalFileSize As Long, _
                       ByVal enmState As JobProcessingStates, _
                       ByVal intFilesProcessed As Integer, ByVal intFilesSkipped As Integer, ByVal intErrors As Integer, _
                       ByVal lngAmountProcessed As Long, ByVal intOverallProgress As Integer, ByVal intFileProgress As Integer, _
                       ByVal lngEstimatedTimeRemaining As Long, ByVal lngTransferRate As Long, ByVal decCompressionRatio As Decimal, _
                       ByVal strStateMessage As String, ByVal strCurrentlyProcessing As String, _
                       ByVal intFilesVerified As Integer, ByVal intFilesVerifyFailures As Integer, ByVal intDatabasesProcessed As Integer)
            ' Copies every argument as given, with no checks. The three fields outside the list
            ' keep their defaults.
            m_strJobName = strJobName
            m_enmJobType = enmJobType
            m_strDestination = strDestination
            m_intOperationID = intOperationID
            m_dteStartTime = dteStartTime
            m_intTotalNumberOfFiles = intTotalNumberOfFiles
            m_lngTotalFileSize = lngTotalFileSize
            m_enmState = enmState
            m_intFilesProcessed = intFilesProcessed
            m_intFilesSkipped = intFilesSkipped
            m_intErrors = intErrors
            m_lngAmountProcessed = lngAmountProcessed
            m_intOverallProgress = intOverallProgress
            m_intFileProgress = intFileProgress
            m_lngEstimatedTimeRemaining = lngEstimatedTimeRemaining
            m_lngTransferRate = lngTransferRate
            m_decCompressionRatio = decCompressionRatio
            m_strStateMessage = strStateMessage
            m_strCurrentlyProcessing = strCurrentlyProcessing
            m_intFilesVerified = intFilesVerified
            m_intFilesVerifyFailures = intFilesVerifyFailures
            m_intDatabasesProcessed = intDatabasesProcessed
        End Sub

        ''' <summary>
        ''' Renaming a stats object that is already in the collection changes how it is found. It
        ''' can also leave two entries with one name, because Add only looks for duplicates at the
        ''' moment it is called.
        ''' </summary>
        Friend Property JobName() As String
            Get
                Return m_strJobName
            End Get
            Set(ByVal value As String)
                m_strJobName = value
            End Set
        End Property

        Friend Property JobType() As Job.JobTypes
            Get
                Return m_enmJobType
            End Get
            Set(ByVal value As Job.JobTypes)
                m_enmJobType = value
            End Set
        End Property

        Friend Property Destination() As String
            Get
                Return m_strDestination
            End Get
            Set(ByVal value As String)
                m_strDestination = value
            End Set
        End Property

        Friend Property OperationID() As Integer
            Get
                Return m_intOperationID
            End Get
            Set(ByVal value As Integer)
                m_intOperationID = value
            End Set
        End Property

        Friend Property StartTime() As DateTime
            Get
                Return m_dteStartTime
            End Get
            Set(ByVal value As DateTime)
                m_dteStartTime = value
            End Set
        End Property

        Friend Property EndTime() As DateTime
            Get
                Return m_dteEndTime
            End Get
            Set(ByVal value As DateTime)
                m_dteEndTime = value
            End Set
        End Property

        Friend Property TotalNumberOfFiles() As Integer
            Get
                Return m_intTotalNumberOfFiles
            End Get
            Set(ByVal value As Integer)
                m_intTotalNumberOfFiles = value
            End Set
        End Property

        Friend Property TotalFileSize() As Long
            Get
                Return m_lngTotalFileSize
            End Get
            Set(ByVal value As Long)
                m_lngTotalFileSize = value
            End Set
        End Property

        ''' <summary>
        ''' Setting State changes only this object. The collection raises no event for it, so
        ''' handlers of ProcessAdded or ProcessRemoved do not learn of state changes this way.
        ''' </summary>
        Friend Property State() As JobProcessingStates
            Get
                Return m_enmState
            End Get
            Set(ByVal value As JobProcessingStates)
                m_enmState = value
            End Set
        End Property

        Friend Property FilesProcessed() As Integer
            Get
                Return m_intFilesProcessed
            End Get
            Set(ByVal value As Integer)
                m_intFilesProcessed = value
            End Set
        End Property

        Friend Property FilesSkipped() As Integer
            Get
                Return m_intFilesSkipped
            End Get
            Set(ByVal value As Integer)
                m_intFilesSkipped = value
            End Set
        End Property

        Friend Property Errors() As Integer
            Get
                Return m_intErrors
            End Get
            Set(ByVal value As Integer)
                m_intErrors = value
            End Set
        End Property

        Friend Property AmountProcessed() As Long
            Get
                Return m_lngAmountProcessed
            End Get
            Set(ByVal value As Long)
                m_lngAmountProcessed = value
            End Set
        End Property

        Friend Property OverallProgress() As Integer
            Get
                Return m_intOverallProgress
            End Get
            Set(ByVal value As Integer)
                m_intOverallProgress = value
            End Set
        End Property

        Friend Property FileProgress() As Integer
            Get
                Return m_intFileProgress
            End Get
            Set(ByVal value As Integer)
                m_intFileProgress = value
            End Set
        End Property

        ''' <summary>
        ''' Seconds.
        ''' </summary>
        Friend Property EstimatedTimeRemaining() As Long
            Get
                Return m_lngEstimatedTimeRemaining
            End Get
            Set(ByVal value As Long)
                m_lngEstimatedTimeRemaining = value
            End Set
        End Property

        ''' <summary>
        ''' Bytes per second over the whole job.
        ''' </summary>
        Friend Property TransferRate() As Long
            Get
                Return m_lngTransferRate
            End Get
            Set(ByVal value As Long)
                m_lngTransferRate = value
            End Set
        End Property

        ''' <summary>
        ''' Bytes per second of the file being copied.
        ''' </summary>
        Friend Property CurrentTransferRate() As Long
            Get
                Return m_lngCurrentTransferRate
            End Get
            Set(ByVal value As Long)
                m_lngCurrentTransferRate = value
            End Set
        End Property

        Friend Property CompressionRatio() As Decimal
            Get
                Return m_decCompressionRatio
            End Get
            Set(ByVal value As Decimal)
                m_decCompressionRatio = value
            End Set
        End Property

        Friend Property StateMessage() As String
            Get
                Return m_strStateMessage
            End Get
            Set(ByVal value As String)
                m_strStateMessage = value
            End Set
        End Property

        Friend Property CurrentlyProcessing() As String
            Get
                Return m_strCurrentlyProcessing
            End Get
            Set(ByVal value As String)
                m_strCurrentlyProcessing = value
            End Set
        End Property

        Friend Property FilesVerified() As Integer
            Get
                Return m_intFilesVerified
            End Get
            Set(ByVal value As Integer)
                m_intFilesVerified = value
            End Set
        End Property

        Friend Property FilesVerifyFailures() As Integer
            Get
                Return m_intFilesVerifyFailures
            End Get
            Set(ByVal value As Integer)
                m_intFilesVerifyFailures = value
            End Set
        End Property

        Friend Property DatabasesProcessed() As Integer
            Get
                Return m_intDatabasesProcessed
            End Get
            Set(ByVal value As Integer)
                m_intDatabasesProcessed = value
            End Set
        End Property

        Friend Property VerifyOn() As Boolean
            Get
                Return m_blnVerifyOn
            End Get
            Set(ByVal value As Boolean)
                m_blnVerifyOn = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' The jobs the Run Now tab knows of, keyed by job name and kept in the order they were added.
    ''' ProcessAdded is raised after a job is added, ProcessRemoved after one is taken out, so a
    ''' handler already sees the new Count.
    ''' </summary>
    Friend Class JobProcessingStatsCollection

        ''' <summary>
        ''' Both events are raised synchronously inside Add and Remove, on the caller's thread,
        ''' after the list has changed.
        ''' </summary>
        Friend Event ProcessAdded(ByVal strJobName As String)
        Friend Event ProcessRemoved(ByVal strJobName As String)

        ''' <summary>
        ''' A list keeps insertion order for index access. Name lookups scan it from the start, so
        ''' each lookup costs one pass over the entries.
        ''' </summary>
        Private m_lstStats As New List(Of JobProcessingStats)

        Friend ReadOnly Property Count() As Integer
            Get
                Return m_lstStats.Count
            End Get
        End Property

        ''' <summary>
        ''' A name that is not held yields Nothing rather than an exception, so callers must test
        ''' the result.
        ''' </summary>
        Default Friend ReadOnly Property Item(ByVal strJobName As String) As JobProcessingStats
            Get
                Dim intIndex As Integer = IndexOf(strJobName)
                If intIndex < 0 Then Return Nothing
                Return m_lstStats(intIndex)
            End Get
        End Property

        ''' <summary>
        ''' Passes straight to the list, so an index outside 0..Count-1 throws
        ''' ArgumentOutOfRangeException.
        ''' </summary>
        Default Friend ReadOnly Property Item(ByVal intIndex As Integer) As JobProcessingStats
            Get
                Return m_lstStats(intIndex)
            End Get
        End Property

        ''' <summary>
        ''' Uses the same scan as Item, so Contains returns False exactly when Item(name) would
        ''' return Nothing.
        ''' </summary>
        Friend Function Contains(ByVal strJobName As String) As Boolean
            Return IndexOf(strJobName) >= 0
        End Function

        ''' <summary>
        ''' A job name already held is replaced by the new stats, in its old place.
        ''' </summary>
        Friend Sub Add(ByVal objStats As JobProcessingStats)
            ' For example, when holding [A, B], adding a new B gives [A, B'] with Count still 2.
            ' ProcessAdded("B") is raised anyway, so handlers get it for replacements as well as
            ' for additions.
            Dim intIndex As Integer = IndexOf(objStats.JobName)
            If intIndex >= 0 Then
                m_lstStats(intIndex) = objStats
            Else
                m_lstStats.Add(objStats)
            End If
            RaiseEvent ProcessAdded(objStats.JobName)
        End Sub

        ''' <summary>
        ''' Removing a name that is not held does nothing.
        ''' </summary>
        Friend Sub Remove(ByVal strJobName As String)
            Dim intIndex As Integer = IndexOf(strJobName)
            ' Only the first entry with that name is removed.
            If intIndex >= 0 Then Remove(intIndex)
        End Sub

        Friend Sub Remove(ByVal intIndex As Integer)
            ' The name is read before RemoveAt so the event can still report it.
            Dim strJobName As String = m_lstStats(intIndex).JobName
            m_lstStats.RemoveAt(intIndex)
            RaiseEvent ProcessRemoved(strJobName)
        End Sub

        Private Function IndexOf(ByVal strJobName As String) As Integer
            For intIndex As Integer = 0 To m_lstStats.Count - 1
                ' Uses VB's = on strings, so Nothing and an empty name match each other, and case
                ' sensitivity follows the project's Option Compare setting. The first match wins.
                If m_lstStats(intIndex).JobName = strJobName Then Return intIndex
            Next
            Return -1
        End Function

    End Class

#End Region

#Region "Registry Settings (this user)"

    ''' <summary>
    ''' The client's own choices are kept per user, beside the engine's settings key.
    ''' </summary>
    Private Const m_strREG_CLIENT_KEY As String = "SOFTWARE\TalroTix\ION\Client"
    ''' <summary>
    ''' Value names under the client key. The action is stored as its enum number, and the flag as 1
    ''' or 0.
    ''' </summary>
    Private Const m_strREG_MINIMIZE_BUTTON_ACTION As String = "Minimize Button Action"
    Private Const m_strREG_SHOW_MINIMIZE_MESSAGE As String = "Show Minimize Message"
    ''' <summary>
    ''' Starting ION after login is the client's entry in the user's Run key.
    ''' </summary>
    Private Const m_strREG_RUN_KEY As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"
    ''' <summary>
    ''' Value name in the Run key. When reading, only its presence is tested.
    ''' </summary>
    Private Const m_strREG_RUN_VALUE As String = "ION"

    ''' <summary>
    ''' Defaults to the system tray when nothing is stored.
    ''' </summary>
    Private Function GetMinimizeButtonActionFromRegistry() As MinimizeButtonActions
        Try
            ' Opens the key without write access.
            Dim regKey As RegistryKey = Registry.CurrentUser.OpenSubKey(m_strREG_CLIENT_KEY, False)
            ' A missing key gives the tray default without touching the value.
            If regKey Is Nothing Then Return MinimizeButtonActions.ToSystemTray
            ' GetValue's default covers a missing value. CType turns the stored number into the
            ' enum without a range check, so a stored 7 comes back as MinimizeButtonActions 7.
            Return CType(CInt(regKey.GetValue(m_strREG_MINIMIZE_BUTTON_ACTION, CInt(MinimizeButtonActions.ToSystemTray))), MinimizeButtonActions)
        Catch ex As Exception
            ' A value that CInt cannot convert ends up here: it is logged and the tray default is
            ' returned.
            g_objLogger.Log(ex, "")
            Return MinimizeButtonActions.ToSystemTray
        End Try
    End Function

    Private Sub SetMinimizeButtonActionInRegistry(ByVal enmAction As MinimizeButtonActions)
        ' CreateSubKey opens the key for writing, creating it first if needed, and an Int32 value
        ' is stored as a DWORD. There is no Try here, so registry errors reach the caller, unlike
        ' in the readers.
        Dim regKey As RegistryKey = Registry.CurrentUser.CreateSubKey(m_strREG_CLIENT_KEY)
        regKey.SetValue(m_strREG_MINIMIZE_BUTTON_ACTION, CInt(enmAction))
        regKey.Close()
    End Sub

    ''' <summary>
    ''' Defaults to True (show the balloon) when nothing is stored.
    ''' </summary>
    Private Function GetShowMinimizeMessageValueFromRegistry() As Boolean
        Try
            Dim regKey As RegistryKey = Registry.CurrentUser.OpenSubKey(m_strREG_CLIENT_KEY, False)
            If regKey Is Nothing Then Return True
            ' Any non-zero number reads as True, for example a stored 2. A missing value falls
            ' back to 1.
            Return CInt(regKey.GetValue(m_strREG_SHOW_MINIMIZE_MESSAGE, 1)) <> 0
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            Return True
        End Try
    End Function

    Private Sub SetShowMinimizeMessageValueInRegistry(ByVal blnShow As Boolean)
        Dim regKey As RegistryKey = Registry.CurrentUser.CreateSubKey(m_strREG_CLIENT_KEY)
        ' Written as 1 or 0, which the reader above interprets as True and False.
        regKey.SetValue(m_strREG_SHOW_MINIMIZE_MESSAGE, If(blnShow, 1, 0))
        regKey.Close()
    End Sub

    ''' <summary>
    ''' True when the user's Run key starts the client after login.
    ''' </summary>
    Private Function GetIONStartupFromRegistry() As Boolean
        Try
            Dim regKey As RegistryKey = Registry.CurrentUser.OpenSubKey(m_strREG_RUN_KEY, False)
            ' A missing Run key means startup is off.
            If regKey Is Nothing Then Return False
            ' Only presence counts, so an entry pointing at another program still reads as True.
            Return regKey.GetValue(m_strREG_RUN_VALUE) IsNot Nothing
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes or removes the Run entry. The client is started quietly ("/q") after login.
    ''' </summary>
    Private Sub SetIONStartupInRegistry(ByVal blnStartAfterLogin As Boolean)
        ' CreateSubKey also creates the Run key if it is absent, even when the entry is being
        ' turned off.
        Dim regKey As RegistryKey = Registry.CurrentUser.CreateSubKey(m_strREG_RUN_KEY)
        If blnStartAfterLogin Then
            ' The executable path is quoted so a path with spaces is read as one command, and /q
            ' follows it as the argument.
            regKey.SetValue(m_strREG_RUN_VALUE, """" & Application.ExecutablePath & """ /q")
        ElseIf regKey.GetValue(m_strREG_RUN_VALUE) IsNot Nothing Then
            ' With throwOnMissingValue set to False, DeleteValue would not throw on a missing
            ' value anyway; the check above only skips the call.
            regKey.DeleteValue(m_strREG_RUN_VALUE, False)
        End If
        regKey.Close()
    End Sub

#End Region

End Class
