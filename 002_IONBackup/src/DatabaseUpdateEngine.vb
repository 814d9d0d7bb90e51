Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' Brings the station database up to date before the client starts: the mini-updates add what
''' later builds of version 2.5.1 added to the database, and the migration copies the jobs and
''' settings of a version 2 or 2.5 database (ION2.udb, ION25.udb beside ION25_1.udb) into the
''' current one. The engine will not start while such an old database is present
''' (ION_Engine.IsDatabaseMigrationReady), so the client migrates it and renames it.
''' </summary>
''' <remarks>Runs in the client process on the database file itself (BaseObj without a
''' RemoteStation), before any connection to the engine exists.</remarks>
Public Class DatabaseUpdateEngine

    ''' <summary>
    ''' The parts of a migration, in the order they run.
    ''' </summary>
    Friend Enum MigrationStages
        BackupJobs
        TransferJobs
        PrePostCommands
        ExcludeRules
        Exchange
        Databases
        Programs
        GlobalSettings
        JobFiles
        Events
    End Enum

    Friend Event UpdateStarted()
    Friend Event UpdateCompleted()
    Friend Event UpdateError(ByVal ex As Exception)
    Friend Event StageStarted(ByVal enmStage As MigrationStages, ByVal intUpdateCount As Integer)
    Friend Event StageProgress(ByVal enmStage As MigrationStages, ByVal intProgress As Integer)
    Friend Event StageCompleted(ByVal enmStage As MigrationStages)
    Friend Event StageStopError(ByVal enmStage As MigrationStages, ByVal ex As Exception)
    Friend Event BeginSave()
    Friend Event EndSave()

    Private Const m_strVERSION_2_DATABASE As String = "ION2.udb"
    Private Const m_strVERSION_25_DATABASE As String = "ION25.udb"
    Private Const m_strSCHEMA_FILE_NAME As String = "ION25_1.schema.sql"
    Private Const m_strOLD_SUFFIX As String = ".old"

    ''' <summary>
    ''' The tables a migration fills, emptied first by ResetDatabase.
    ''' </summary>
    Private Shared ReadOnly m_strMIGRATED_TABLES() As String = {"jobs", "job_files", "job_commands", "job_exclude_rules", _
                                                                "job_exchange_servers", "exchange_storage_groups", _
                                                                "job_database_servers", "server_databases", _
                                                                "job_programs", "program_files", "event_transmissions"}

    ''' <summary>
    ''' Only the station's own state is left out when settings are migrated.
    ''' </summary>
    Private Shared ReadOnly m_strSETTINGS_NOT_MIGRATED() As String = {"gs_engine_status", "gs_current_display_job"}

#Region "Mini-updates"

    ''' <summary>
    ''' The database changes of builds 3010, 3042, 3045 and 3050 are the tables and columns the
    ''' schema (ION25_1.schema.sql) has and an older database lacks. Each mini-update adds whatever
    ''' is still missing, so the first one that finds something to add does the work and the later
    ''' ones find nothing. Each returns True when it changed the database.
    ''' </summary>
    Friend Shared Function PerformMini25_3010_Update() As Boolean
        Return AddMissingSchemaObjects("25_1-3010")
    End Function

    Friend Shared Function PerformMini25_3042_Update() As Boolean
        Return AddMissingSchemaObjects("25_1-3042")
    End Function

    Friend Shared Function PerformMini25_3045_Update() As Boolean
        Return AddMissingSchemaObjects("25_1-3045")
    End Function

    Friend Shared Function PerformMini25_3050_Update() As Boolean
        Return AddMissingSchemaObjects("25_1-3050")
    End Function

    ''' <summary>
    ''' Creates each table of the schema that the station database lacks, and adds each column it
    ''' lacks to the tables it has. Nothing is done while there is no station database yet (BaseObj
    ''' makes a new one from the whole schema) or when the schema file cannot be found.
    ''' </summary>
    Private Shared Function AddMissingSchemaObjects(ByVal strUpdateName As String) As Boolean
        If Not File.Exists(BaseObj.GetDatabasePath()) Then Return False

        ' The schema file is shipped beside the engine, where BaseObj reads it to make a new database.
        Dim strSchemaPath As String = Path.Combine(Path.GetDirectoryName(GetType(BaseObj).Assembly.Location), m_strSCHEMA_FILE_NAME)
        If Not File.Exists(strSchemaPath) Then
            g_objLogger.Log("Database mini-update " & strUpdateName & " skipped: schema file not found [" & strSchemaPath & "]", EventLogEntryType.Warning)
            Return False
        End If

        Dim objDatabase As New BaseObj("", "", "", Nothing)
        Dim blnChanged As Boolean = False

        For Each stcTable As SchemaTable In ReadSchemaTables(File.ReadAllText(strSchemaPath))
            Dim dtExisting As DataTable = GetTableColumns(objDatabase, stcTable.strName)
            If dtExisting Is Nothing Then
                objDatabase.ExecuteNonQuery(stcTable.strCreateStatement)
                g_objLogger.Log("Database mini-update " & strUpdateName & ": table " & stcTable.strName & " created", EventLogEntryType.Information)
                blnChanged = True
            Else
                For Each strColumnDefinition As String In stcTable.lstColumnDefinitions
                    Dim strColumn As String = strColumnDefinition.Split(" "c)(0)
                    If dtExisting.Columns.Contains(strColumn) Then Continue For
                    objDatabase.ExecuteNonQuery("ALTER TABLE " & stcTable.strName & " ADD COLUMN " & GetAddableColumnDefinition(strColumnDefinition))
                    g_objLogger.Log("Database mini-update " & strUpdateName & ": column " & stcTable.strName & "." & strColumn & " added", EventLogEntryType.Information)
                    blnChanged = True
                Next
            End If
        Next

        Return blnChanged
    End Function

    ''' <summary>
    ''' One CREATE TABLE of the schema file: the statement itself and its column definitions (the
    ''' lines that define a column, not the table's PRIMARY KEY clause).
    ''' </summary>
    Friend Structure SchemaTable
        Friend strName As String
        Friend strCreateStatement As String
        Friend lstColumnDefinitions As List(Of String)
    End Structure

    Friend Shared Function ReadSchemaTables(ByVal strSchema As String) As List(Of SchemaTable)
        Dim lstTables As New List(Of SchemaTable)
        ' Comments are dropped first; each CREATE TABLE ends at the first ");".
        Dim strText As String = Regex.Replace(strSchema, "--[^\r\n]*", "")
        For Each mtcTable As Match In Regex.Matches(strText, "CREATE\s+TABLE\s+(\w+)\s*\((.*?)\)\s*;", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
            Dim stcTable As New SchemaTable
            stcTable.strName = mtcTable.Groups(1).Value
            stcTable.strCreateStatement = mtcTable.Value.TrimEnd(";"c)
            stcTable.lstColumnDefinitions = New List(Of String)
            For Each strLine As String In mtcTable.Groups(2).Value.Split(New Char() {ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
                Dim strDefinition As String = strLine.Trim.TrimEnd(","c).Trim
                If strDefinition = "" OrElse strDefinition.ToUpper.StartsWith("PRIMARY KEY") Then Continue For
                stcTable.lstColumnDefinitions.Add(strDefinition)
            Next
            lstTables.Add(stcTable)
        Next
        Return lstTables
    End Function

    ''' <summary>
    ''' A column added to a table that has rows can't be NOT NULL without a default, nor a key: the
    ''' definition is given without those.
    ''' </summary>
    Friend Shared Function GetAddableColumnDefinition(ByVal strColumnDefinition As String) As String
        Dim strDefinition As String = Regex.Replace(strColumnDefinition, "\s+PRIMARY\s+KEY(\s+AUTOINCREMENT)?", "", RegexOptions.IgnoreCase)
        If Not Regex.IsMatch(strDefinition, "\sDEFAULT\s", RegexOptions.IgnoreCase) Then
            strDefinition = Regex.Replace(strDefinition, "\s+NOT\s+NULL", "", RegexOptions.IgnoreCase)
        End If
        Return strDefinition
    End Function

    ''' <summary>
    ''' The columns of a table (an empty DataTable), or Nothing when the table is not there.
    ''' </summary>
    Private Shared Function GetTableColumns(ByVal objDatabase As BaseObj, ByVal strTable As String) As DataTable
        Try
            Return objDatabase.ExecuteQuery("SELECT * FROM " & strTable & " WHERE 1 = 0").Tables(0)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

#End Region

#Region "Version 2 Detection"

    ''' <summary>
    ''' The old database waiting to be migrated: ION2.udb, else ION25.udb, in the working folder; ""
    ''' when there is none.
    ''' </summary>
    Private Shared Function GetOldDatabasePath() As String
        For Each strName As String In New String() {m_strVERSION_2_DATABASE, m_strVERSION_25_DATABASE}
            Dim strPath As String = BaseObj.GetCurrentDirectory() & strName
            If File.Exists(strPath) Then Return strPath
        Next
        Return ""
    End Function

    ''' <summary>
    ''' True when a version 2 or 2.5 database waits to be migrated.
    ''' </summary>
    Friend Shared Function IsDatabaseUpdateable() As Boolean
        Return GetOldDatabasePath() <> ""
    End Function

    ''' <summary>
    ''' After a migration, renames the old databases to "….udb.old" (or "….udb.old1" and so on when
    ''' that name is taken), so the engine starts again.
    ''' </summary>
    Friend Shared Sub RenameVersion2Database()
        For Each strName As String In New String() {m_strVERSION_2_DATABASE, m_strVERSION_25_DATABASE}
            Dim strPath As String = BaseObj.GetCurrentDirectory() & strName
            If Not File.Exists(strPath) Then Continue For

            Dim strNewPath As String = strPath & m_strOLD_SUFFIX
            Dim intNumber As Integer = 0
            While File.Exists(strNewPath)
                intNumber += 1
                strNewPath = strPath & m_strOLD_SUFFIX & intNumber.ToString
            End While
            File.Move(strPath, strNewPath)
            g_objLogger.Log("Version 2 database renamed to " & strNewPath, EventLogEntryType.Information)
        Next
    End Sub

#End Region

#Region "Migration"

    ''' <summary>
    ''' Empties the station database's jobs, their parts and the outbox, so a migration starts from
    ''' no jobs.
    ''' </summary>
    Friend Shared Sub ResetDatabase()
        Dim objDatabase As New BaseObj("", "", "", Nothing)
        For Each strTable As String In m_strMIGRATED_TABLES
            objDatabase.ExecuteNonQuery("DELETE FROM " & strTable)
        Next
        g_objLogger.Log("Station database reset for migration", EventLogEntryType.Information)
    End Sub

    ''' <summary>
    ''' Copies the jobs (with their files, commands, exclude rules, Exchange, SQL Server and Outlook
    ''' parts), the settings and the outbox of the old database into the station database, keeping
    ''' their IDs so the parts stay with their jobs. Columns both databases have are copied; the rest
    ''' keep the current schema's defaults. A stage that fails raises StageStopError and the others
    ''' go on. blnDefaultFilesCopied tells that transfer jobs were migrated with defaults for their
    ''' new options (the connection type), so they need editing.
    ''' </summary>
    Friend Sub UpgradeVersion25_1DatabaseFromVersion2or25(ByRef blnDefaultFilesCopied As Boolean)
        blnDefaultFilesCopied = False
        Try
            RaiseEvent UpdateStarted()

            Dim strOldPath As String = GetOldDatabasePath()
            If strOldPath = "" Then Throw New FileNotFoundException("There is no version 2 database to migrate.")
            g_objLogger.Log("Migrating version 2 database " & strOldPath, EventLogEntryType.Information)

            Dim objOld As New BaseObj("", "", "", Nothing)
            objOld.ConnectionString = BaseObj.GetDatabaseConnectionString(strOldPath)
            Dim objNew As New BaseObj("", "", "", Nothing)

            Dim dtOldJobs As DataTable = GetOldTable(objOld, "jobs")

            RunStage(MigrationStages.BackupJobs, Sub() CopyJobs(objNew, dtOldJobs, Job.JobTypes.Backup, MigrationStages.BackupJobs))
            Dim intTransferJobs As Integer = 0
            RunStage(MigrationStages.TransferJobs, Sub() intTransferJobs = CopyJobs(objNew, dtOldJobs, Job.JobTypes.Transfer, MigrationStages.TransferJobs))
            blnDefaultFilesCopied = intTransferJobs > 0
            RunStage(MigrationStages.PrePostCommands, Sub() CopyTables(objOld, objNew, MigrationStages.PrePostCommands, "job_commands"))
            RunStage(MigrationStages.ExcludeRules, Sub() CopyTables(objOld, objNew, MigrationStages.ExcludeRules, "job_exclude_rules"))
            RunStage(MigrationStages.Exchange, Sub() CopyTables(objOld, objNew, MigrationStages.Exchange, "job_exchange_servers", "exchange_storage_groups"))
            RunStage(MigrationStages.Databases, Sub() CopyTables(objOld, objNew, MigrationStages.Databases, "job_database_servers", "server_databases"))
            RunStage(MigrationStages.Programs, Sub() CopyTables(objOld, objNew, MigrationStages.Programs, "job_programs", "program_files"))
            RunStage(MigrationStages.GlobalSettings, Sub() CopyGlobalSettings(objOld))
            RunStage(MigrationStages.JobFiles, Sub() CopyTables(objOld, objNew, MigrationStages.JobFiles, "job_files"))
            RunStage(MigrationStages.Events, Sub() CopyTables(objOld, objNew, MigrationStages.Events, "event_transmissions"))

            RaiseEvent UpdateCompleted()
        Catch ex As Exception
            RaiseEvent UpdateError(ex)
        End Try
    End Sub

    Private Sub RunStage(ByVal enmStage As MigrationStages, ByVal delStage As Action)
        Try
            delStage()
            RaiseEvent StageCompleted(enmStage)
        Catch ex As Exception
            RaiseEvent StageStopError(enmStage, ex)
        End Try
    End Sub

    ''' <summary>
    ''' All rows of an old table, or an empty table when the old database has no such table.
    ''' </summary>
    Private Shared Function GetOldTable(ByVal objOld As BaseObj, ByVal strTable As String) As DataTable
        Dim dtOld As DataTable = GetTableColumns(objOld, strTable)
        If dtOld Is Nothing Then Return New DataTable(strTable)
        Return objOld.ExecuteQuery("SELECT * FROM " & strTable).Tables(0)
    End Function

    ''' <summary>
    ''' Copies the old jobs of one type (a table without jo_type holds backup jobs only). Transfer
    ''' jobs without a connection type get "external IP only". Returns the number copied.
    ''' </summary>
    Private Function CopyJobs(ByVal objNew As BaseObj, ByVal dtOldJobs As DataTable, ByVal enmType As Job.JobTypes, ByVal enmStage As MigrationStages) As Integer
        Dim lstRows As New List(Of DataRow)
        For Each rowOld As DataRow In dtOldJobs.Rows
            Dim enmRowType As Job.JobTypes = Job.JobTypes.Backup
            If dtOldJobs.Columns.Contains("jo_type") AndAlso Not IsDBNull(rowOld("jo_type")) Then enmRowType = CType(CInt(rowOld("jo_type")), Job.JobTypes)
            If enmRowType = enmType Then lstRows.Add(rowOld)
        Next

        Dim blnSetConnectType As Boolean = enmType = Job.JobTypes.Transfer AndAlso Not dtOldJobs.Columns.Contains("jo_connect_type")
        Return CopyRows(objNew, "jobs", lstRows, enmStage, _
                        Sub(rowNew As DataRow)
                            rowNew("jo_type") = CInt(enmType)
                            If blnSetConnectType Then rowNew("jo_connect_type") = CInt(Job.OffSiteConnectTypes.ExternalIPOnly)
                        End Sub)
    End Function

    ''' <summary>
    ''' Copies whole old tables into the station database's tables of the same names, as one stage.
    ''' </summary>
    Private Sub CopyTables(ByVal objOld As BaseObj, ByVal objNew As BaseObj, ByVal enmStage As MigrationStages, ByVal ParamArray strTables() As String)
        Dim lstOldTables As New List(Of DataTable)
        Dim intCount As Integer = 0
        For Each strTable As String In strTables
            Dim dtOld As DataTable = GetOldTable(objOld, strTable)
            dtOld.TableName = strTable
            lstOldTables.Add(dtOld)
            intCount += dtOld.Rows.Count
        Next

        RaiseEvent StageStarted(enmStage, intCount)
        Dim intDone As Integer = 0
        For Each dtOld As DataTable In lstOldTables
            Dim lstRows As New List(Of DataRow)
            For Each rowOld As DataRow In dtOld.Rows
                lstRows.Add(rowOld)
            Next
            intDone += CopyRows(objNew, dtOld.TableName, lstRows, enmStage, Nothing, intDone, False)
        Next
    End Sub

    ''' <summary>
    ''' Adds the rows to a station database table, copying the columns both have (with their IDs),
    ''' and reports the stage's progress. The rows are written in one Update.
    ''' </summary>
    Private Function CopyRows(ByVal objNew As BaseObj, ByVal strTable As String, ByVal lstRows As List(Of DataRow), _
                              ByVal enmStage As MigrationStages, ByVal delFill As Action(Of DataRow), _
                              Optional ByVal intProgressBefore As Integer = 0, Optional ByVal blnStartStage As Boolean = True) As Integer
        If blnStartStage Then RaiseEvent StageStarted(enmStage, lstRows.Count)
        If lstRows.Count = 0 Then Return 0

        Dim dstNew As DataSet = objNew.ExecuteQuery("SELECT * FROM " & strTable & " WHERE 1 = 0")
        Dim dtNew As DataTable = dstNew.Tables(0)
        dtNew.TableName = strTable

        Dim intProgress As Integer = intProgressBefore
        For Each rowOld As DataRow In lstRows
            Dim rowNew As DataRow = dtNew.NewRow
            For Each colOld As DataColumn In rowOld.Table.Columns
                If dtNew.Columns.Contains(colOld.ColumnName) AndAlso Not IsDBNull(rowOld(colOld)) Then
                    rowNew(colOld.ColumnName) = rowOld(colOld)
                End If
            Next
            If delFill IsNot Nothing Then delFill(rowNew)
            dtNew.Rows.Add(rowNew)

            intProgress += 1
            RaiseEvent StageProgress(enmStage, intProgress)
        Next

        RaiseEvent BeginSave()
        Try
            objNew.Update(dstNew)
        Finally
            RaiseEvent EndSave()
        End Try

        Return lstRows.Count
    End Function

    ''' <summary>
    ''' Copies the old settings row over the station's settings, column by column, except the
    ''' station's running state.
    ''' </summary>
    Private Sub CopyGlobalSettings(ByVal objOld As BaseObj)
        Dim dtOld As DataTable = GetOldTable(objOld, "global_settings")
        RaiseEvent StageStarted(MigrationStages.GlobalSettings, dtOld.Rows.Count)
        If dtOld.Rows.Count = 0 Then Exit Sub

        Dim objGS As New GlobalSettings()
        Dim rowSettings As DataRow = objGS.DataTable.Rows(0)
        For Each colOld As DataColumn In dtOld.Columns
            If Array.IndexOf(m_strSETTINGS_NOT_MIGRATED, colOld.ColumnName.ToLower) >= 0 Then Continue For
            If Not objGS.DataTable.Columns.Contains(colOld.ColumnName) Then Continue For
            If IsDBNull(dtOld.Rows(0)(colOld)) Then Continue For
            rowSettings(colOld.ColumnName) = dtOld.Rows(0)(colOld)
        Next

        RaiseEvent BeginSave()
        Try
            objGS.Save()
        Finally
            RaiseEvent EndSave()
        End Try
        RaiseEvent StageProgress(MigrationStages.GlobalSettings, 1)
    End Sub

#End Region

End Class
