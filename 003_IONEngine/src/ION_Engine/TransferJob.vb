' Specialises Job for jobs whose type is Transfer. The constructors chain to Job's constructor
' with an optional station, then load one job by ID or by name through the inherited SetByID and
' SetByName. SetToAll replaces the inherited version with a query limited to transfer jobs. It
' leaves all of them in DataTable, ordered by name, with the first as CurrentRow.
Option Strict On
Option Explicit On 

Namespace ION_Engine
    Public Class TransferJob
        Inherits Job

#Region "Constructor"

        'Empty constructor
        Friend Sub New()
            MyBase.New(Nothing)
        End Sub

        'ID constructor
        Friend Sub New(ByVal intID As Integer)
            ' Chains to the ID constructor with no station, which itself loads the job by ID.
            Me.New(intID, Nothing)
            SetByID(intID)
        End Sub

        'Empty constructor
        Friend Sub New(ByVal rmsIONengine As RemoteStation)
            MyBase.New(rmsIONengine)
        End Sub

        'Name constructor
        Friend Sub New(ByVal strName As String, ByVal rmsIONengine As RemoteStation)
            ' The base constructor has set up the station before the lookup by name runs.
            Me.New(rmsIONengine)
            SetByName(strName)
        End Sub

        'ID constructor
        Friend Sub New(ByVal intID As Integer, ByVal rmsIONengine As RemoteStation)
            Me.New(rmsIONengine)
            SetByID(intID)
        End Sub

#End Region

#Region "Properties"

        Private Property Destination() As String
            Get
                Return Nothing
            End Get
            Set(ByVal Value As String)

            End Set
        End Property
        Private Property Password() As String
            Get
                Return Nothing
            End Get
            Set(ByVal Value As String)

            End Set
        End Property
        Private Property OutputFileType() As MessageTranslator.OutputFileTypes
            Get

            End Get
            Set(ByVal Value As MessageTranslator.OutputFileTypes)

            End Set
        End Property
        Private Property ProcessType() As ProcessTypes
            Get

            End Get
            Set(ByVal Value As ProcessTypes)

            End Set
        End Property

        Private Property BackupType() As BackupTypes
            Get

            End Get
            Set(ByVal Value As BackupTypes)


            End Set
        End Property

#End Region

#Region "Set Methods"

        Friend Overrides Function SetToAll() As ReturnValue
            Dim strSQL As String
            Dim datSet As DataSet

            'Build the SQL String
            strSQL = "SELECT jo_id_pk, jo_name, jo_description, jo_compression, jo_created, jo_last_updated, jo_type, jo_status, jo_encryption, jo_owning_job, jo_verification, jo_scheduled, jo_schedule_type, jo_schedule_interval, jo_schedule_time, jo_monday, jo_tuesday, jo_wednesday, jo_thursday, jo_friday, jo_saturday, jo_sunday, jo_last_ran, jo_purge_rule, jo_purge_value, jo_backup_type, jo_monitored, jo_options, jo_skip_ion_files, jo_power_option, jo_naming_convention, jo_process_priority, jo_run_now, jo_destination_path, jo_output_file_type, jo_process_type, jo_password, jo_destination_station_id, jo_connect_type FROM jobs"
            ' JobTypes.Transfer is concatenated as its underlying number, so only rows of that
            ' type come back.
            strSQL &= " WHERE jo_type = " & JobTypes.Transfer

            strSQL &= " ORDER BY jo_name"

            'Execute the SQL
            datSet = ExecuteQuery(strSQL)

            'Set the Datatable
            Me.DataTable = datSet.Tables(0)

            ' Success means at least one transfer job exists; Failed leaves CurrentRow as Nothing.
            If DataTable.Rows.Count > 0 Then
                CurrentRow = DataTable.Rows(0)
                Return ReturnValue.Success
            Else
                CurrentRow = Nothing
                Return ReturnValue.Failed
            End If
        End Function

#End Region

    End Class

End Namespace
