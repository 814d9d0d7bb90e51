Namespace ION_Engine
''' <summary>
''' Keeps the processes the engine runs: backups and transfers by job name, restores sent to other
''' stations, and restores fetched from other stations. A finished process is dropped when a new
''' one is added to its list, so a job can run again once its last run is done; a name counts as
''' running only while its process has not finished.
''' </summary>
Public Class ProcessManager

    Private ReadOnly m_colBackupProcesses As New JobProcessCollection(Of BackupProcess)
    Private ReadOnly m_colTransferProcesses As New JobProcessCollection(Of TransferProcess)
    Private ReadOnly m_colRemoteRestoreProcesses As New RemoteRestoreProcessCollection
    Private ReadOnly m_colRestoreTransferProcesses As New TransferRestoreProcessCollection

    Friend Sub New()
    End Sub

#Region "Properties"
    Friend ReadOnly Property BackupProcesses() As JobProcessCollection(Of BackupProcess)
        Get
            Return m_colBackupProcesses
        End Get
    End Property

    Friend ReadOnly Property TransferProcesses() As JobProcessCollection(Of TransferProcess)
        Get
            Return m_colTransferProcesses
        End Get
    End Property

    Friend ReadOnly Property RemoteRestoreProcesses() As RemoteRestoreProcessCollection
        Get
            Return m_colRemoteRestoreProcesses
        End Get
    End Property

    Friend ReadOnly Property RestoreTransferProcesses() As TransferRestoreProcessCollection
        Get
            Return m_colRestoreTransferProcesses
        End Get
    End Property

    ''' <summary>
    ''' True while any backup, transfer or restore of this engine has not finished.
    ''' </summary>
    Friend ReadOnly Property AreAnyProcessesRunning() As Boolean
        Get
            Return m_colBackupProcesses.AnyRunning OrElse m_colTransferProcesses.AnyRunning OrElse _
                   m_colRemoteRestoreProcesses.AnyRunning OrElse m_colRestoreTransferProcesses.AnyRunning
        End Get
    End Property
#End Region

#Region "Methods"
    Friend Sub AddProcess(ByVal objProcess As BackupProcess)
        m_colBackupProcesses.Add(objProcess)
    End Sub

    Friend Sub AddProcess(ByVal objProcess As TransferProcess)
        m_colTransferProcesses.Add(objProcess)
    End Sub
#End Region

#Region "Collections"
    ''' <summary>
    ''' Processes by position, for several threads at once. A finished process (as the given test
    ''' tells) is dropped when a new one is added.
    ''' </summary>
    Friend Class ProcessCollection(Of T)
        Protected ReadOnly m_lstProcesses As New List(Of T)
        Private ReadOnly m_fnIsFinished As Func(Of T, Boolean)

        Friend Sub New(ByVal fnIsFinished As Func(Of T, Boolean))
            m_fnIsFinished = fnIsFinished
        End Sub

        Friend ReadOnly Property Count() As Integer
            Get
                SyncLock m_lstProcesses
                    Return m_lstProcesses.Count
                End SyncLock
            End Get
        End Property

        Default Friend ReadOnly Property Item(ByVal intIndex As Integer) As T
            Get
                SyncLock m_lstProcesses
                    Return m_lstProcesses(intIndex)
                End SyncLock
            End Get
        End Property

        Friend Sub Add(ByVal objProcess As T)
            SyncLock m_lstProcesses
                m_lstProcesses.RemoveAll(Function(p) m_fnIsFinished(p))
                m_lstProcesses.Add(objProcess)
            End SyncLock
        End Sub

        Friend ReadOnly Property AnyRunning() As Boolean
            Get
                SyncLock m_lstProcesses
                    Return m_lstProcesses.Exists(Function(p) Not m_fnIsFinished(p))
                End SyncLock
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Backup or transfer processes, by position or by job name (ignoring case).
    ''' </summary>
    Friend Class JobProcessCollection(Of T As JobProcess)
        Inherits ProcessCollection(Of T)

        Friend Sub New()
            MyBase.New(Function(p) p.IsFinished)
        End Sub

        ''' <summary>
        ''' The unfinished process of the named job, else the latest one of that name, else
        ''' Nothing.
        ''' </summary>
        Default Friend Overloads ReadOnly Property Item(ByVal strJobName As String) As T
            Get
                SyncLock m_lstProcesses
                    Dim objLast As T = Nothing
                    For Each objProcess As T In m_lstProcesses
                        If String.Equals(objProcess.JobName, strJobName, StringComparison.OrdinalIgnoreCase) Then
                            If Not objProcess.IsFinished Then Return objProcess
                            objLast = objProcess
                        End If
                    Next
                    Return objLast
                End SyncLock
            End Get
        End Property

        ''' <summary>
        ''' True while a process of the named job has not finished.
        ''' </summary>
        Friend Function Contains(ByVal strJobName As String) As Boolean
            SyncLock m_lstProcesses
                For Each objProcess As T In m_lstProcesses
                    If Not objProcess.IsFinished AndAlso String.Equals(objProcess.JobName, strJobName, StringComparison.OrdinalIgnoreCase) Then Return True
                Next
                Return False
            End SyncLock
        End Function
    End Class

    Friend Class RemoteRestoreProcessCollection
        Inherits ProcessCollection(Of RemoteRestoreProcess)

        Friend Sub New()
            MyBase.New(Function(p) p.IsFinished)
        End Sub
    End Class

    Friend Class TransferRestoreProcessCollection
        Inherits ProcessCollection(Of TransferRestoreProcess)

        Friend Sub New()
            MyBase.New(Function(p) p.IsFinished)
        End Sub

        ''' <summary>
        ''' The unfinished restore with this restore ID, or Nothing.
        ''' </summary>
        Friend Function GetByRestoreID(ByVal intRestoreID As Integer) As TransferRestoreProcess
            SyncLock m_lstProcesses
                For Each objProcess As TransferRestoreProcess In m_lstProcesses
                    If objProcess.RestoreID = intRestoreID AndAlso Not objProcess.IsFinished Then Return objProcess
                Next
                Return Nothing
            End SyncLock
        End Function
    End Class
#End Region

End Class
End Namespace
