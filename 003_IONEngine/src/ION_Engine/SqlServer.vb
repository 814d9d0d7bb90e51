Namespace ION_Engine
''' <summary>
''' The engine's wrapper over SQL-DMO: lists the SQL Server instances and databases a job can back
''' up, tells whether SQL-DMO is installed, and restores a database from a backup file, raising
''' PercentComplete as SQL-DMO reports progress.
''' </summary>
Public Class SqlServer

    Friend Event PercentComplete(ByVal strMessage As String, ByVal intPercent As Integer)

    Private WithEvents m_objRestore As SQLDMO.Restore2Class

    Friend Sub New()
    End Sub

    ''' <summary>
    ''' Restores strDatabase on strServer from strBackupFile, replacing the database when it
    ''' exists. Windows authentication when blnNTAuth, else the SQL login given.
    ''' </summary>
    Friend Sub RestoreSQLServerDatabase(ByVal strServer As String, ByVal strDatabase As String, ByVal strBackupFile As String, ByVal blnNTAuth As Boolean, ByVal strUser As String, ByVal strPassword As String)
        Dim objServer As New SQLDMO.SQLServer2Class
        Try
            Connect(objServer, strServer, blnNTAuth, strUser, strPassword)
            m_objRestore = New SQLDMO.Restore2Class
            With m_objRestore
                .Action = SQLDMO.SQLDMO_RESTORE_TYPE.SQLDMORestore_Database
                .Database = strDatabase
                .Files = "[" & strBackupFile & "]"
                .ReplaceDatabase = True
                .PercentCompleteNotification = 1
                .SQLRestore(objServer)
            End With
        Finally
            Try
                objServer.DisConnect()
            Catch ex As Exception
                g_objLogger.Log("Error disconnecting from SQL Server after restore - " & ex.Message, EventLogEntryType.Warning)
            End Try
        End Try
    End Sub

    Private Sub m_objRestore_PercentComplete(ByVal Message As String, ByVal Percent As Integer) Handles m_objRestore.PercentComplete
        RaiseEvent PercentComplete(Message, Percent)
    End Sub

    ''' <summary>
    ''' The names of the SQL Server instances SQL-DMO can see.
    ''' </summary>
    Friend Shared Function GetAvailableSQLServerInstances() As ArrayList
        Dim lstServers As New ArrayList
        Dim objNames As SQLDMO.NameList = New SQLDMO.ApplicationClass().ListAvailableSQLServers()
        For i As Integer = 1 To objNames.Count
            lstServers.Add(objNames.Item(i))
        Next
        Return lstServers
    End Function

    ''' <summary>
    ''' The names of the databases of a server. Throws when the server cannot be reached.
    ''' </summary>
    Friend Shared Function GetDatabasesFromSQLServer(ByVal strServer As String, ByVal blnNT As Boolean, ByVal strUser As String, ByVal strPassword As String) As ArrayList
        Dim lstDatabases As New ArrayList
        Dim objServer As New SQLDMO.SQLServer2Class
        Connect(objServer, strServer, blnNT, strUser, strPassword)
        Try
            For Each objDatabase As SQLDMO.Database In objServer.Databases
                lstDatabases.Add(objDatabase.Name)
            Next
        Finally
            objServer.DisConnect()
        End Try
        Return lstDatabases
    End Function

    ''' <summary>
    ''' True when SQL-DMO can be used on this station; otherwise strResult says why.
    ''' </summary>
    Friend Shared Function IsSQLDMOInstalled(ByRef strResult As String) As Boolean
        Try
            Dim objServer As New SQLDMO.SQLServer2Class
            strResult = ""
            Return True
        Catch ex As Exception
            strResult = ex.Message
            Return False
        End Try
    End Function

    Private Shared Sub Connect(ByVal objServer As SQLDMO.SQLServer2Class, ByVal strServer As String, ByVal blnNT As Boolean, ByVal strUser As String, ByVal strPassword As String)
        If blnNT Then
            objServer.LoginSecure = True
            objServer.Connect(strServer)
        Else
            objServer.LoginSecure = False
            objServer.Connect(strServer, strUser, strPassword)
        End If
    End Sub

End Class
End Namespace
