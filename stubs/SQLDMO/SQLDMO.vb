' Stand-in for Microsoft SQL-DMO (SQL Distributed Management Objects, the COM library that came
' with SQL Server 2000), which the engine uses to list, back up and restore SQL Server databases.
' Neither SQL-DMO nor a SQL Server can be had here, so SQL Server itself is not rebuilt: this
' library knows only the servers and databases named in its own setting, the text file SQLDMO.txt
' beside SQLDMO.dll, one database a line as
'     server<TAB>database<TAB>size in MB
' (lines starting with # are ignored). It "backs up" such a database by writing the backup file it
' is asked for (a small text file naming server, database, set name and time) and "restores" one
' from such a file. Only the members the engine calls exist.
Imports System.IO

''' <summary>The kind of backup SQLBackup makes; only a full database backup is used.</summary>
Public Enum SQLDMO_BACKUP_TYPE
    SQLDMOBackup_Database = 0
End Enum

''' <summary>The kind of restore SQLRestore makes; only a full database restore is used.</summary>
Public Enum SQLDMO_RESTORE_TYPE
    SQLDMORestore_Database = 0
End Enum

''' <summary>A database of a connected server.</summary>
Public Class Database
    Private ReadOnly m_strName As String
    Private ReadOnly m_intSize As Integer

    Friend Sub New(ByVal strName As String, ByVal intSizeMB As Integer)
        m_strName = strName
        m_intSize = intSizeMB
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return m_strName
        End Get
    End Property

    ''' <summary>Size in megabytes.</summary>
    Public ReadOnly Property Size() As Integer
        Get
            Return m_intSize
        End Get
    End Property
End Class

''' <summary>The databases of a connected server; Item is 1-based as in SQL-DMO.</summary>
Public Class Databases
    Implements IEnumerable

    Private ReadOnly m_lstDatabases As New List(Of Database)

    Friend Sub Add(ByVal objDatabase As Database)
        m_lstDatabases.Add(objDatabase)
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return m_lstDatabases.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal intIndex As Integer) As Database
        Get
            Return m_lstDatabases(intIndex - 1)
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return m_lstDatabases.GetEnumerator()
    End Function
End Class

''' <summary>A list of names (1-based), as ListAvailableSQLServers returns.</summary>
Public Class NameList
    Private ReadOnly m_lstNames As List(Of String)

    Friend Sub New(ByVal lstNames As List(Of String))
        m_lstNames = lstNames
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return m_lstNames.Count
        End Get
    End Property

    Public Function Item(ByVal intIndex As Integer) As String
        Return m_lstNames(intIndex - 1)
    End Function
End Class

Public Interface SQLServer
    Property LoginSecure() As Boolean
    ReadOnly Property Databases() As Databases
    Sub Connect(Optional ByVal ServerName As Object = Nothing, Optional ByVal Login As Object = Nothing, Optional ByVal Password As Object = Nothing)
    Sub DisConnect()
End Interface

Public Interface SQLServer2
    Inherits SQLServer
End Interface

''' <summary>A connection to one server named in the setting file.</summary>
Public Class SQLServer2Class
    Implements SQLServer2

    Private m_blnLoginSecure As Boolean
    Private m_strServerName As String = ""
    Private m_objDatabases As Databases

    Public Property LoginSecure() As Boolean Implements SQLServer.LoginSecure
        Get
            Return m_blnLoginSecure
        End Get
        Set(ByVal value As Boolean)
            m_blnLoginSecure = value
        End Set
    End Property

    Friend ReadOnly Property ServerName() As String
        Get
            Return m_strServerName
        End Get
    End Property

    Public ReadOnly Property Databases() As Databases Implements SQLServer.Databases
        Get
            If m_objDatabases Is Nothing Then Throw New InvalidOperationException("[SQL-DMO]This object is not connected to a server.")
            Return m_objDatabases
        End Get
    End Property

    ''' <summary>
    ''' Connects to a server of the setting file. A server it does not name fails as SQL Server
    ''' does when it cannot be reached; SQL logins need a login name.
    ''' </summary>
    Public Sub Connect(Optional ByVal ServerName As Object = Nothing, Optional ByVal Login As Object = Nothing, Optional ByVal Password As Object = Nothing) Implements SQLServer.Connect
        Dim strServer As String = If(ServerName Is Nothing, "(local)", ServerName.ToString)
        If Not m_blnLoginSecure AndAlso (Login Is Nothing OrElse Login.ToString = "") Then
            Throw New InvalidOperationException("[SQL-DMO]Login failed for user ''.")
        End If
        Dim objDatabases As New Databases
        Dim blnFound As Boolean = False
        For Each stcRow As String() In Setting.ReadRows()
            If String.Equals(stcRow(0), strServer, StringComparison.OrdinalIgnoreCase) Then
                blnFound = True
                objDatabases.Add(New Database(stcRow(1), CInt(Val(stcRow(2)))))
            End If
        Next
        If Not blnFound Then
            Throw New InvalidOperationException("[DBNETLIB][ConnectionOpen (Connect()).]SQL Server does not exist or access denied. [" & strServer & "]")
        End If
        m_strServerName = strServer
        m_objDatabases = objDatabases
    End Sub

    Public Sub DisConnect() Implements SQLServer.DisConnect
        m_objDatabases = Nothing
    End Sub

    Friend Function HasDatabase(ByVal strDatabase As String) As Boolean
        For Each objDatabase As Database In Databases
            If String.Equals(objDatabase.Name, strDatabase, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function
End Class

Public Interface Backup2
    Property Action() As SQLDMO_BACKUP_TYPE
    Property Database() As String
    Property Files() As String
    Property MediaName() As String
    Property BackupSetDescription() As String
    Property BackupSetName() As String
    Property PercentCompleteNotification() As Integer
    Sub SQLBackup(ByVal SQLServer As SQLServer)
    Sub Abort()
End Interface

''' <summary>Writes the backup file of one database of a connected server.</summary>
Public Class Backup2Class
    Implements Backup2

    Private m_enmAction As SQLDMO_BACKUP_TYPE
    Private m_strDatabase As String = ""
    Private m_strFiles As String = ""
    Private m_strMediaName As String = ""
    Private m_strDescription As String = ""
    Private m_strSetName As String = ""
    Private m_intPercentNotification As Integer = 10
    Private m_blnAbort As Boolean

    Public Property Action() As SQLDMO_BACKUP_TYPE Implements Backup2.Action
        Get
            Return m_enmAction
        End Get
        Set(ByVal value As SQLDMO_BACKUP_TYPE)
            m_enmAction = value
        End Set
    End Property

    Public Property Database() As String Implements Backup2.Database
        Get
            Return m_strDatabase
        End Get
        Set(ByVal value As String)
            m_strDatabase = value
        End Set
    End Property

    ''' <summary>Backup files as a bracketed list, e.g. [C:\b\Sales.bak].</summary>
    Public Property Files() As String Implements Backup2.Files
        Get
            Return m_strFiles
        End Get
        Set(ByVal value As String)
            m_strFiles = value
        End Set
    End Property

    Public Property MediaName() As String Implements Backup2.MediaName
        Get
            Return m_strMediaName
        End Get
        Set(ByVal value As String)
            m_strMediaName = value
        End Set
    End Property

    Public Property BackupSetDescription() As String Implements Backup2.BackupSetDescription
        Get
            Return m_strDescription
        End Get
        Set(ByVal value As String)
            m_strDescription = value
        End Set
    End Property

    Public Property BackupSetName() As String Implements Backup2.BackupSetName
        Get
            Return m_strSetName
        End Get
        Set(ByVal value As String)
            m_strSetName = value
        End Set
    End Property

    Public Property PercentCompleteNotification() As Integer Implements Backup2.PercentCompleteNotification
        Get
            Return m_intPercentNotification
        End Get
        Set(ByVal value As Integer)
            m_intPercentNotification = value
        End Set
    End Property

    Public Sub SQLBackup(ByVal SQLServer As SQLServer) Implements Backup2.SQLBackup
        Dim objServer As SQLServer2Class = TryCast(SQLServer, SQLServer2Class)
        If objServer Is Nothing Then Throw New ArgumentException("[SQL-DMO]The server object is not valid.")
        If Not objServer.HasDatabase(m_strDatabase) Then
            Throw New InvalidOperationException("[Microsoft][ODBC SQL Server Driver][SQL Server]Could not locate entry in sysdatabases for database '" & m_strDatabase & "'.")
        End If
        If m_blnAbort Then Throw New OperationCanceledException("[SQL-DMO]The backup was aborted.")
        For Each strFile As String In Setting.SplitFileList(m_strFiles)
            Dim strFolder As String = Path.GetDirectoryName(strFile)
            If strFolder <> "" AndAlso Not Directory.Exists(strFolder) Then Directory.CreateDirectory(strFolder)
            ' A backup set is appended to an existing file, as SQL Server does without INIT.
            Using sw As New StreamWriter(strFile, True)
                sw.WriteLine(Setting.BACKUP_HEADER)
                sw.WriteLine("Server=" & objServer.ServerName)
                sw.WriteLine("Database=" & m_strDatabase)
                sw.WriteLine("MediaName=" & m_strMediaName)
                sw.WriteLine("BackupSetName=" & m_strSetName)
                sw.WriteLine("BackupSetDescription=" & m_strDescription)
                sw.WriteLine("Date=" & Date.Now.ToString("o"))
            End Using
        Next
    End Sub

    Public Sub Abort() Implements Backup2.Abort
        m_blnAbort = True
    End Sub
End Class

Public Interface Restore2
    Property Action() As SQLDMO_RESTORE_TYPE
    Property Database() As String
    Property Files() As String
    Property ReplaceDatabase() As Boolean
    Property PercentCompleteNotification() As Integer
    Sub SQLRestore(ByVal SQLServer As SQLServer)
End Interface

''' <summary>
''' Restores a database from a backup file written by Backup2Class. A database the server does not
''' have yet is added to the setting file, as a restore creates it.
''' </summary>
Public Class Restore2Class
    Implements Restore2

    Public Event PercentComplete(ByVal Message As String, ByVal Percent As Integer)
    Public Event Complete(ByVal Message As String)

    Private m_enmAction As SQLDMO_RESTORE_TYPE
    Private m_strDatabase As String = ""
    Private m_strFiles As String = ""
    Private m_blnReplace As Boolean
    Private m_intPercentNotification As Integer = 10

    Public Property Action() As SQLDMO_RESTORE_TYPE Implements Restore2.Action
        Get
            Return m_enmAction
        End Get
        Set(ByVal value As SQLDMO_RESTORE_TYPE)
            m_enmAction = value
        End Set
    End Property

    Public Property Database() As String Implements Restore2.Database
        Get
            Return m_strDatabase
        End Get
        Set(ByVal value As String)
            m_strDatabase = value
        End Set
    End Property

    Public Property Files() As String Implements Restore2.Files
        Get
            Return m_strFiles
        End Get
        Set(ByVal value As String)
            m_strFiles = value
        End Set
    End Property

    Public Property ReplaceDatabase() As Boolean Implements Restore2.ReplaceDatabase
        Get
            Return m_blnReplace
        End Get
        Set(ByVal value As Boolean)
            m_blnReplace = value
        End Set
    End Property

    Public Property PercentCompleteNotification() As Integer Implements Restore2.PercentCompleteNotification
        Get
            Return m_intPercentNotification
        End Get
        Set(ByVal value As Integer)
            m_intPercentNotification = value
        End Set
    End Property

    Public Sub SQLRestore(ByVal SQLServer As SQLServer) Implements Restore2.SQLRestore
        Dim objServer As SQLServer2Class = TryCast(SQLServer, SQLServer2Class)
        If objServer Is Nothing Then Throw New ArgumentException("[SQL-DMO]The server object is not valid.")
        For Each strFile As String In Setting.SplitFileList(m_strFiles)
            If Not File.Exists(strFile) Then
                Throw New FileNotFoundException("[Microsoft][ODBC SQL Server Driver][SQL Server]Cannot open backup device '" & strFile & "'.", strFile)
            End If
            Dim strLines As String() = File.ReadAllLines(strFile)
            If strLines.Length = 0 OrElse strLines(0) <> Setting.BACKUP_HEADER Then
                Throw New InvalidDataException("[Microsoft][ODBC SQL Server Driver][SQL Server]The media family on device '" & strFile & "' is incorrectly formed.")
            End If
        Next
        If objServer.HasDatabase(m_strDatabase) Then
            If Not m_blnReplace Then Throw New InvalidOperationException("[Microsoft][ODBC SQL Server Driver][SQL Server]The backup set holds a backup of a database other than the existing '" & m_strDatabase & "' database.")
        Else
            Setting.AddRow(objServer.ServerName, m_strDatabase, 0)
        End If
        RaiseEvent PercentComplete("100 percent restored.", 100)
        RaiseEvent Complete("The database was restored.")
    End Sub
End Class

''' <summary>Lists the servers of the setting file.</summary>
Public Class ApplicationClass
    Public Function ListAvailableSQLServers() As NameList
        Dim lstServers As New List(Of String)
        For Each stcRow As String() In Setting.ReadRows()
            If Not lstServers.Contains(stcRow(0)) Then lstServers.Add(stcRow(0))
        Next
        Return New NameList(lstServers)
    End Function
End Class

''' <summary>The setting file SQLDMO.txt beside this library.</summary>
Friend NotInheritable Class Setting
    Friend Const BACKUP_HEADER As String = "SQLDMO stand-in backup"

    Private Shared ReadOnly Property FilePath() As String
        Get
            Return Path.Combine(Path.GetDirectoryName(GetType(Setting).Assembly.Location), "SQLDMO.txt")
        End Get
    End Property

    Friend Shared Function ReadRows() As List(Of String())
        Dim lstRows As New List(Of String())
        If File.Exists(FilePath) Then
            For Each strLine As String In File.ReadAllLines(FilePath)
                If strLine.Trim = "" OrElse strLine.StartsWith("#") Then Continue For
                Dim strParts As String() = strLine.Split(ControlChars.Tab)
                If strParts.Length >= 2 Then
                    lstRows.Add(New String() {strParts(0).Trim, strParts(1).Trim, If(strParts.Length > 2, strParts(2).Trim, "0")})
                End If
            Next
        End If
        Return lstRows
    End Function

    Friend Shared Sub AddRow(ByVal strServer As String, ByVal strDatabase As String, ByVal intSizeMB As Integer)
        File.AppendAllText(FilePath, strServer & ControlChars.Tab & strDatabase & ControlChars.Tab & intSizeMB.ToString & Environment.NewLine)
    End Sub

    ''' <summary>[a.bak][b.bak] gives a.bak and b.bak.</summary>
    Friend Shared Function SplitFileList(ByVal strFiles As String) As List(Of String)
        Dim lstFiles As New List(Of String)
        For Each strPart As String In strFiles.Split(New Char() {"["c, "]"c}, StringSplitOptions.RemoveEmptyEntries)
            If strPart.Trim <> "" AndAlso strPart.Trim <> "," Then lstFiles.Add(strPart.Trim)
        Next
        If lstFiles.Count = 0 Then Throw New ArgumentException("[SQL-DMO]No backup device was given.")
        Return lstFiles
    End Function
End Class
