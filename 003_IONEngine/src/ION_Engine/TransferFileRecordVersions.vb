' Maps rows of the file_record_versions table, one per stored version of a source file, onto typed
' properties, and loads sets of them by id, backup record, job, source path and status. Each Set
' method builds a SQL string, runs it through the inherited ExecuteQuery, replaces the inherited
' DataTable with the first result table and points CurrentRow at its first row, or at Nothing when
' no row came back. The properties then read and write whichever row CurrentRow holds, so a Set
' method must have found a row before any property is used. Job-level lookups reach versions
' through the jobs and backup_records tables.
Option Strict On
Option Explicit On 

Namespace ION_Engine
    Public Class TransferFileRecordVersions
        Inherits BaseObj
        ''' <summary>
        ''' Default enum numbering makes File 0 and OutlookFile 1.
        ''' </summary>
        Friend Enum FileTypes
            File
            OutlookFile
        End Enum
        ''' <summary>
        ''' Stored in bv_status as the underlying integer: Limbo 0, PendingBackup 1, BackedUp 2,
        ''' SkippedWithPurpose 3, SkippedDueToError 4, Removed 5, NotChanged 6. Reordering or
        ''' inserting members changes what stored rows mean.
        ''' </summary>
        Friend Enum FileRecordStatuses
            Limbo
            PendingBackup
            BackedUp
            SkippedWithPurpose
            SkippedDueToError
            Removed
            NotChanged
        End Enum
#Region "Class Variables"
        ''' <summary>
        ''' Both constructors hand the table name, field list and key column to the base class.
        ''' </summary>
        Private Const m_strTABLE_NAME As String = "file_record_versions"

        Private Const m_strFLD_ID As String = "bv_id_pk"
        Private Const m_strFLD_BACKUP_DATE As String = "bv_backup_date"
        Private Const m_strFLD_LAST_MODIFIED_DATE As String = "bv_last_modified_date"
        Private Const m_strFLD_SOURCE_SIZE As String = "bv_source_file_size"
        Private Const m_strFLD_DESTINATION_SIZE As String = "bv_dest_file_size"
        Private Const m_strFLD_MESSAGE As String = "bv_message"
        Private Const m_strFLD_STATUS As String = "bv_status"
        Private Const m_strFLD_BACKUP_ID As String = "bv_backup_id_fk"
        Private Const m_strFLD_SOURCE_PATH As String = "bv_source_path"
        

        ''' <summary>
        ''' Column list for the plain SELECT queries. The grouped queries in SetByJobID and
        ''' SetByJobIDAndStatus alias their aggregates back to these same names, so the properties
        ''' can read either kind of result.
        ''' </summary>
        Private Const m_strFIELD_LIST As String = m_strFLD_ID & ", " & _
                                                  m_strFLD_BACKUP_DATE & ", " & _
                                                  m_strFLD_STATUS & ", " & _
                                                  m_strFLD_LAST_MODIFIED_DATE & ", " & _
                                                  m_strFLD_SOURCE_SIZE & ", " & _
                                                  m_strFLD_MESSAGE & ", " & _
                                                  m_strFLD_BACKUP_ID & ", " & _
                                                  m_strFLD_SOURCE_PATH & ", " & _
                                                  m_strFLD_DESTINATION_SIZE
#End Region

#Region "Constructor"

        'empty constructor
        Friend Sub New(ByVal rmsIONengine As RemoteStation)
            MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, rmsIONengine)
        End Sub

        'empty constructor
        Friend Sub New()
            ' Same as the station constructor, but the base class receives Nothing as the station.
            MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, Nothing)
        End Sub

#End Region

#Region "Public Properties"

        ''' <summary>
        ''' CInt throws on a DBNull cell, as do the other numeric and date getters. The grouped job
        ''' queries return no bv_backup_id_fk column, so this property cannot be read from their
        ''' rows.
        ''' </summary>
        Friend Property BackupID() As Integer
            Get
                Return CInt(CurrentRow.Item(m_strFLD_BACKUP_ID))
            End Get
            Set(ByVal Value As Integer)
                CurrentRow.Item(m_strFLD_BACKUP_ID) = Value
            End Set
        End Property

        Friend Property LastModified() As Date
            Get
                Return CDate(CurrentRow.Item(m_strFLD_LAST_MODIFIED_DATE))
            End Get
            Set(ByVal Value As Date)
                CurrentRow.Item(m_strFLD_LAST_MODIFIED_DATE) = Value
            End Set
        End Property

        Friend Property BackupDate() As DateTime
            Get
                Return CDate(CurrentRow.Item(m_strFLD_BACKUP_DATE))
            End Get
            Set(ByVal Value As DateTime)
                CurrentRow.Item(m_strFLD_BACKUP_DATE) = Value
            End Set
        End Property

        ''' <summary>
        ''' Sizes are held as Long, so values beyond the Integer range fit.
        ''' </summary>
        Friend Property SourceFileSize() As Long
            Get
                Return CLng(CurrentRow.Item(m_strFLD_SOURCE_SIZE))
            End Get
            Set(ByVal Value As Long)
                CurrentRow.Item(m_strFLD_SOURCE_SIZE) = Value
            End Set
        End Property

        Friend Property DestinationFileSize() As Long
            Get
                Return CLng(CurrentRow.Item(m_strFLD_DESTINATION_SIZE))
            End Get
            Set(ByVal Value As Long)
                CurrentRow.Item(m_strFLD_DESTINATION_SIZE) = Value
            End Set
        End Property

        Friend Property SourcePath() As String
            Get
                ' A DBNull path is returned as an empty string rather than throwing, unlike the
                ' numeric and date getters.
                If (CurrentRow.IsNull(m_strFLD_SOURCE_PATH)) Then
                    Return ""
                End If

                Return CurrentRow.Item(m_strFLD_SOURCE_PATH).ToString
            End Get
            Set(ByVal Value As String)
                CurrentRow.Item(m_strFLD_SOURCE_PATH) = Value
            End Set
        End Property

        Friend Property Message() As String
            Get
                ' DBNull messages also come back as an empty string.
                If (CurrentRow.IsNull(m_strFLD_MESSAGE)) Then
                    Return ""
                End If
                Return CurrentRow.Item(m_strFLD_MESSAGE).ToString()
            End Get
            Set(ByVal Value As String)
                CurrentRow.Item(m_strFLD_MESSAGE) = Value
            End Set
        End Property

        Friend Property Status() As FileRecordStatuses
            Get
                Return CType(CurrentRow.Item(m_strFLD_STATUS), FileRecordStatuses)
            End Get
            Set(ByVal Value As FileRecordStatuses)
                ' Stores the enum value. The query methods compare bv_status against that same
                ' number.
                CurrentRow.Item(m_strFLD_STATUS) = Value
            End Set
        End Property

#End Region

#Region "Set Methods"

        ''' <summary>
        ''' Loads the version whose primary key is intID. Success means CurrentRow holds it; Failed
        ''' means no row matched and CurrentRow is Nothing.
        ''' </summary>
        Friend Function SetByID(ByVal intID As Integer) As ReturnValue

            Dim strSQL As String
            Dim datSet As DataSet

            'Build the SQL String
            strSQL = "SELECT " & m_strFIELD_LIST & " FROM " & m_strTABLE_NAME
            ' intID is concatenated as a number, so an id of 42 gives WHERE bv_id_pk = 42.
            strSQL = strSQL & " WHERE " & m_strFLD_ID & " = " & intID

            ' Newest-first sorting only matters if more than one row matches.
            strSQL &= " ORDER BY " & m_strFLD_BACKUP_DATE & " DESC"

            'Execute the SQL 
            datSet = ExecuteQuery(strSQL)

            'Set the datatable
            Me.DataTable = datSet.Tables(0)

            'Check if the returned dataset has any rows and set the datarows collection and the current row indicator if it does
            If DataTable.Rows.Count > 0 Then
                ' Only the first row becomes current; any other rows stay in DataTable.
                CurrentRow = DataTable.Rows(0)
                Return ReturnValue.Success
            Else
                CurrentRow = Nothing
                Return ReturnValue.Failed
            End If

        End Function

        ''' <summary>
        ''' Loads the versions belonging to every backup record of job intJobID. With blnDistinct
        ''' False, each stored version is its own row. With True, rows are grouped so each source
        ''' path appears once.
        ''' </summary>
        Friend Function SetByJobID(ByVal intJobID As Integer, ByVal blnDistinct As Boolean) As ReturnValue
            Dim strSQL As String
            Dim datSet As DataSet

            'Build the SQL String
            If blnDistinct Then
                ' In the grouped form, Max() gives each path its highest id, last-modified date
                ' and backup date, while Last() supplies the sizes, status and message. Each
                ' aggregate works on its own column. The aliases keep the column names the
                ' properties expect.
                strSQL = "SELECT file_record_versions.bv_source_path, Max(file_record_versions.bv_id_pk) AS bv_id_pk, Max(file_record_versions.bv_last_modified_date) AS bv_last_modified_date" _
                            & ", Max(file_record_versions.bv_backup_date) AS bv_backup_date, Last(file_record_versions.bv_source_file_size) AS bv_source_file_size" _
                            & ", Last(file_record_versions.bv_dest_file_size) AS bv_dest_file_size, Last(file_record_versions.bv_status) AS bv_status, Last(file_record_versions.bv_message) AS bv_message"

                strSQL &= " FROM (jobs INNER JOIN backup_records ON jobs.jo_id_pk = backup_records.bp_job_id_fk) INNER JOIN file_record_versions ON backup_records.bp_id_pk = file_record_versions.bv_backup_id_fk"

                ' jo_id_pk is in the GROUP BY so the HAVING clause can filter on it.
                strSQL &= " GROUP BY file_record_versions.bv_source_path, jobs.jo_id_pk"
                strSQL &= " HAVING (((jobs.jo_id_pk)=" & intJobID.ToString() & "))"
            Else
                strSQL = "SELECT " & m_strFIELD_LIST

                strSQL &= " FROM jobs INNER JOIN (backup_records INNER JOIN file_record_versions ON backup_records.bp_id_pk = file_record_versions.bv_backup_id_fk) ON jobs.jo_id_pk = backup_records.bp_job_id_fk"
                strSQL &= " WHERE jobs.jo_id_pk = " & intJobID
            End If

            ' Both forms are ordered by source path, so versions of the same file sit next to each
            ' other in the ungrouped result.
            strSQL &= " ORDER BY " & m_strFLD_SOURCE_PATH


            'Execute the SQL 
            datSet = ExecuteQuery(strSQL)

            'Set the datatable
            Me.DataTable = datSet.Tables(0)

            If DataTable.Rows.Count > 0 Then
                CurrentRow = DataTable.Rows(0)
                Return ReturnValue.Success
            Else
                CurrentRow = Nothing
                Return ReturnValue.Failed
            End If
        End Function


        ''' <summary>
        ''' Uses the same two query forms as SetByJobID, narrowed to one status.
        ''' </summary>
        Friend Function SetByJobIDAndStatus(ByVal intJobID As Integer, ByVal enmStatus As FileRecordStatuses, ByVal blnDistinct As Boolean) As ReturnValue
            Dim strSQL As String
            Dim datSet As DataSet

            'Build the SQL String
            If blnDistinct Then
                strSQL = "SELECT file_record_versions.bv_source_path, Max(file_record_versions.bv_id_pk) AS bv_id_pk, Max(file_record_versions.bv_last_modified_date) AS bv_last_modified_date" _
                            & ", Max(file_record_versions.bv_backup_date) AS bv_backup_date, Last(file_record_versions.bv_source_file_size) AS bv_source_file_size" _
                            & ", Last(file_record_versions.bv_dest_file_size) AS bv_dest_file_size, Last(file_record_versions.bv_status) AS bv_status" _
                            & ", Last(file_record_versions.bv_message) AS bv_message"

                strSQL &= " FROM (jobs INNER JOIN backup_records ON jobs.jo_id_pk = backup_records.bp_job_id_fk) INNER JOIN file_record_versions ON backup_records.bp_id_pk = file_record_versions.bv_backup_id_fk"

                strSQL &= " GROUP BY file_record_versions.bv_source_path, jobs.jo_id_pk"
                ' In the grouped form, the status test applies to each path's Last() status, so a
                ' path is kept only when that value matches. The ungrouped form below instead
                ' keeps every individual version with the status. enmStatus concatenates as its
                ' number; for example, BackedUp gives = 2.
                strSQL &= " HAVING (((Last(file_record_versions.bv_status))=" & enmStatus & " AND ((jobs.jo_id_pk)=" & intJobID.ToString() & ")))"

            Else
                strSQL = "SELECT " & m_strFIELD_LIST

                strSQL &= " FROM jobs INNER JOIN (backup_records INNER JOIN file_record_versions ON backup_records.bp_id_pk = file_record_versions.bv_backup_id_fk) ON jobs.jo_id_pk = backup_records.bp_job_id_fk"
                strSQL &= " WHERE jobs.jo_id_pk = " & intJobID & " AND " & m_strFLD_STATUS & " = " & enmStatus
            End If

            strSQL &= " ORDER BY " & m_strFLD_SOURCE_PATH


            'Execute the SQL 
            datSet = ExecuteQuery(strSQL)

            'Set the datatable
            Me.DataTable = datSet.Tables(0)

            If DataTable.Rows.Count > 0 Then
                CurrentRow = DataTable.Rows(0)
                Return ReturnValue.Success
            Else
                CurrentRow = Nothing
                Return ReturnValue.Failed
            End If
        End Function

        ''' <summary>
        ''' Returns every version of one source path within a job, newest backup first, so
        ''' CurrentRow starts on the most recent one.
        ''' </summary>
        Friend Function SetByJobIDAndSourcePath(ByVal intJobID As Integer, ByVal strPath As String) As ReturnValue
            Dim strSQL As String
            Dim datSet As DataSet

            ' Doubles single quotes so the path can sit inside a quoted SQL literal: a'b.txt
            ' becomes 'a''b.txt'.
            strPath = strPath.Replace("'", "''")

            'Build the SQL String
            strSQL = "SELECT " & m_strFIELD_LIST
            strSQL &= " FROM jobs INNER JOIN (backup_records INNER JOIN file_record_versions ON backup_records.bp_id_pk = file_record_versions.bv_backup_id_fk) ON jobs.jo_id_pk = backup_records.bp_job_id_fk"
            strSQL &= " WHERE jobs.jo_id_pk = " & intJobID & " AND " & m_strFLD_SOURCE_PATH & " = '" & strPath & "'"

            strSQL &= " ORDER BY " & m_strFLD_BACKUP_DATE & " DESC"

            'Execute the SQL 
            datSet = ExecuteQuery(strSQL)

            'Set the datatable
            Me.DataTable = datSet.Tables(0)

            'Check if the returned dataset has any rows and set the datarows collection and the current row indicator if it does
            If DataTable.Rows.Count > 0 Then
                CurrentRow = DataTable.Rows(0)
                Return ReturnValue.Success
            Else
                CurrentRow = Nothing
                Return ReturnValue.Failed
            End If
        End Function

        ''' <summary>
        ''' Same lookup as SetByJobIDAndSourcePath, keeping only versions whose status equals
        ''' enmStatus. The newest matching backup becomes CurrentRow.
        ''' </summary>
        Friend Function SetByJobIDSourcePathAndStatus(ByVal intJobID As Integer, ByVal strPath As String, ByVal enmStatus As FileRecordStatuses) As ReturnValue
            Dim strSQL As String
            Dim datSet As DataSet

            strPath = strPath.Replace("'", "''")

            'Build the SQL String
            strSQL = "SELECT " & m_strFIELD_LIST
            strSQL &= " FROM jobs INNER JOIN (backup_records INNER JOIN file_record_versions ON backup_records.bp_id_pk = file_record_versions.bv_backup_id_fk) ON jobs.jo_id_pk = backup_records.bp_job_id_fk"
            strSQL &= " WHERE jobs.jo_id_pk = " & intJobID & " AND " & m_strFLD_SOURCE_PATH & " = '" & strPath & "' AND " & m_strFLD_STATUS & " = " & enmStatus

            strSQL &= " ORDER BY " & m_strFLD_BACKUP_DATE & " DESC"

            'Execute the SQL 
            datSet = ExecuteQuery(strSQL)

            'Set the datatable
            Me.DataTable = datSet.Tables(0)

            'Check if the returned dataset has any rows and set the datarows collection and the current row indicator if it does
            If DataTable.Rows.Count > 0 Then
                CurrentRow = DataTable.Rows(0)
                Return ReturnValue.Success
            Else
                CurrentRow = Nothing
                Return ReturnValue.Failed
            End If
        End Function

        ''' <summary>
        ''' Loads versions from an XML file instead of the database and takes the first table the
        ''' XML produces. Tables(0) throws if the file yields no table.
        ''' </summary>
        Friend Function SetFromFile(ByVal strPath As String) As ReturnValue
            Dim datSet As New DataSet
            Dim xrsSettings As New System.Xml.XmlReaderSettings()
            ' DTDs are rejected, and with no resolver set, external resources are not fetched
            ' while reading.
            xrsSettings.DtdProcessing = System.Xml.DtdProcessing.Prohibit
            xrsSettings.XmlResolver = Nothing
            Using xrdReader As System.Xml.XmlReader = System.Xml.XmlReader.Create(strPath, xrsSettings)
                datSet.ReadXml(xrdReader)
            End Using

            DataTable = datSet.Tables(0)
            If DataTable.Rows.Count > 0 Then
                CurrentRow = DataTable.Rows(0)
            Else
                CurrentRow = Nothing
            End If
            ' Returns Success even when the table is empty. In that case only a CurrentRow of
            ' Nothing shows that nothing was loaded.
            Return ReturnValue.Success
        End Function

        ''' <summary>
        ''' Loads all versions recorded under one backup record, ordered by source path.
        ''' </summary>
        Friend Function SetByBackupRecordID(ByVal intBackupRecordID As Integer) As ReturnValue

            Dim strSQL As String = ""
            Dim datSet As DataSet

            'Build the SQL String
            strSQL = "SELECT " & m_strFIELD_LIST & " FROM " & m_strTABLE_NAME
                  
            strSQL = strSQL & " WHERE " & m_strFLD_BACKUP_ID & " = " & intBackupRecordID
            
            strSQL &= " ORDER BY " & m_strFLD_SOURCE_PATH


            'Execute the SQL 
            datSet = ExecuteQuery(strSQL)

            'Set the datatable
            Me.DataTable = datSet.Tables(0)

            'Check if the returned dataset has any rows and set the datarows collection and the current row indicator if it does
            If DataTable.Rows.Count > 0 Then
                CurrentRow = DataTable.Rows(0)
                Return ReturnValue.Success
            Else
                CurrentRow = Nothing
                Return ReturnValue.Failed
            End If


        End Function

        ''' <summary>
        ''' Works like SetByBackupRecordID with an added status filter; BackedUp, for instance, adds
        ''' AND bv_status = 2.
        ''' </summary>
        Friend Function SetByBackupRecordIDAndStatus(ByVal intBackupRecordID As Integer, ByVal enmStatus As FileRecordStatuses) As ReturnValue

            Dim strSQL As String = ""
            Dim datSet As DataSet

            'Build the SQL String
            strSQL = "SELECT " & m_strFIELD_LIST & " FROM " & m_strTABLE_NAME

            strSQL = strSQL & " WHERE " & m_strFLD_BACKUP_ID & " = " & intBackupRecordID
            strSQL = strSQL & " AND " & m_strFLD_STATUS & " = " & enmStatus
            strSQL &= " ORDER BY " & m_strFLD_SOURCE_PATH


            'Execute the SQL 
            datSet = ExecuteQuery(strSQL)

            'Set the datatable
            Me.DataTable = datSet.Tables(0)

            'Check if the returned dataset has any rows and set the datarows collection and the current row indicator if it does
            If DataTable.Rows.Count > 0 Then
                CurrentRow = DataTable.Rows(0)
                Return ReturnValue.Success
            Else
                CurrentRow = Nothing
                Return ReturnValue.Failed
            End If


        End Function

#End Region

#Region "Get Methods"

        ''' <summary>
        ''' Returns the versions of one backup record joined with file_records, newest backup first,
        ''' adding bf_path and bf_type to the usual columns. Unlike the Set methods, it returns the
        ''' table and leaves DataTable and CurrentRow untouched.
        ''' </summary>
        Friend Function GetVersionAndFileInfo(ByVal intBackupRecordID As Integer) As DataTable

            Dim strSQL As String = ""
            Dim datSet As DataSet

            'Build the SQL String
            strSQL = "SELECT " & m_strFIELD_LIST & ", bf_path, bf_type FROM " & m_strTABLE_NAME
            strSQL &= " INNER JOIN file_records ON file_records.bf_id_pk = file_record_versions.bv_file_id_fk "
            strSQL = strSQL & " WHERE " & m_strFLD_BACKUP_ID & " = " & intBackupRecordID

            strSQL &= " ORDER BY " & m_strFLD_BACKUP_DATE & " DESC"

            'Execute the SQL 
            datSet = Me.ExecuteQuery(strSQL)

            Return datSet.Tables(0)



        End Function

#End Region

    End Class
End Namespace
