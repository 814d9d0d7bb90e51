Option Strict On
Option Explicit On

Namespace ION_Engine
    ''' <summary>
    ''' A Job whose row in jobs has jo_type equal to JobTypes.Backup; the twin of TransferJob.
    ''' </summary>
    Public Class BackupJob
        Inherits Job

#Region "Constructor"

        'Empty constructor
        Friend Sub New()
            MyBase.New(Nothing)
        End Sub

        'ID constructor
        Friend Sub New(ByVal intID As Integer)
            Me.New(intID, Nothing)
        End Sub

        'Empty constructor
        Friend Sub New(ByVal rmsIONengine As RemoteStation)
            MyBase.New(rmsIONengine)
        End Sub

        'Name constructor
        Friend Sub New(ByVal strName As String, ByVal rmsIONengine As RemoteStation)
            Me.New(rmsIONengine)
            SetByName(strName)
        End Sub

        'ID constructor
        Friend Sub New(ByVal intID As Integer, ByVal rmsIONengine As RemoteStation)
            Me.New(rmsIONengine)
            SetByID(intID)
        End Sub

#End Region

#Region "Set Methods"

        ''' <summary>
        ''' Lists every backup job sorted by name, with CurrentRow on the first.
        ''' </summary>
        Friend Overrides Function SetToAll() As ReturnValue
            Return SetToAllByType(JobTypes.Backup)
        End Function

#End Region

#Region "Methods"

        ''' <summary>
        ''' Returns the ID of the first active transfer job owned by this backup job and scheduled
        ''' to run after it (ScheduleTypes.AutoOwner), or 0 when there is none.
        ''' </summary>
        Friend Function DoesBackupJobHaveTransferJobToRun() As Integer
            If Me.Count = 0 OrElse Me.ID = 0 Then Return 0

            Dim objChildJobs As New Job(IONengine)
            If objChildJobs.SetByParentJobID(Me.ID) = ReturnValue.Success Then
                For i As Integer = 0 To objChildJobs.Count - 1
                    objChildJobs.CurrentRowPosition = i
                    If objChildJobs.Type = JobTypes.Transfer AndAlso objChildJobs.Scheduled AndAlso _
                       objChildJobs.ScheduleType = ScheduleTypes.AutoOwner AndAlso _
                       objChildJobs.Status = JobStatuses.Active Then
                        Return objChildJobs.ID
                    End If
                Next
            End If
            Return 0
        End Function

#End Region

    End Class

End Namespace
