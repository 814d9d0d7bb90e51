' STAND-IN for the Microsoft Jet database engine (the Access .udb/.mdb file opened through the Jet OLE DB
' provider), which can't be had on Mono/Linux. ION's database is kept in SQLite instead (Mono's own ADO.NET
' provider Mono.Data.Sqlite over Debian's libsqlite3), and this stand-in lets the Jet SQL that ION builds run
' there unchanged: every statement given to JetConnection.CreateCommand is rewritten from the Jet dialect to
' SQLite's. It covers what ION's SQL uses:
'   #date# literals (month first, as Jet reads them) -> 'yyyy-MM-dd HH:mm:ss' text, the form Mono.Data.Sqlite
'                                                      stores a DateTime in, so comparisons keep their order
'   LIKE 'pattern' with Jet wildcards * ? # [x]      -> LIKE with % and _ (a literal % _ \ is escaped)
'   True / False                                     -> 1 / 0 (Yes/No columns hold 1 and 0)
'   SELECT TOP n ...                                 -> SELECT ... LIMIT n
'   "text" string literals                           -> 'text'
'   the aggregate Last()                             -> registered as an SQLite function
' Bracketed names, parenthesised and RIGHT joins and IS NULL are SQLite's own syntax and pass unchanged.
Imports System.Data
Imports System.Globalization
Imports System.Text
Imports Mono.Data.Sqlite

''' <summary>
''' A connection to an SQLite database file that takes Jet SQL.
''' </summary>
Public Class JetConnection
    Implements IDisposable

    Private Shared ReadOnly m_objRegisterLock As New Object
    Private Shared m_blnFunctionsRegistered As Boolean = False

    Private m_cnnSqlite As SqliteConnection

    Public Sub New(ByVal strConnectionString As String)
        RegisterJetFunctions()
        m_cnnSqlite = New SqliteConnection(strConnectionString)
    End Sub

    ''' <summary>
    ''' The SQLite connection underneath, for statements written for SQLite itself.
    ''' </summary>
    Public ReadOnly Property Connection() As SqliteConnection
        Get
            Return m_cnnSqlite
        End Get
    End Property

    Public Sub Open()
        m_cnnSqlite.Open()
    End Sub

    Public Sub Close()
        m_cnnSqlite.Close()
    End Sub

    ''' <summary>
    ''' A command that runs the given Jet SQL, rewritten for SQLite.
    ''' </summary>
    Public Function CreateCommand(ByVal strJetSQL As String) As SqliteCommand
        Dim cmd As SqliteCommand = m_cnnSqlite.CreateCommand()
        cmd.CommandText = JetSqlTranslator.Translate(strJetSQL)
        Return cmd
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If m_cnnSqlite IsNot Nothing Then
            m_cnnSqlite.Dispose()
            m_cnnSqlite = Nothing
        End If
    End Sub

    Private Shared Sub RegisterJetFunctions()
        SyncLock m_objRegisterLock
            If m_blnFunctionsRegistered Then Return
            SqliteFunction.RegisterFunction(GetType(JetLastFunction))
            m_blnFunctionsRegistered = True
        End SyncLock
    End Sub

End Class

''' <summary>
''' Rewrites one Jet SQL statement into SQLite's dialect.
''' </summary>
Public NotInheritable Class JetSqlTranslator

    Private Const m_strSQLITE_DATE_FORMAT As String = "yyyy-MM-dd HH:mm:ss.FFFFFFF"
    Private Const m_chrLIKE_ESCAPE As Char = "\"c

    Private Sub New()
    End Sub

    Public Shared Function Translate(ByVal strJetSQL As String) As String
        Dim sbOut As New StringBuilder(strJetSQL.Length + 16)
        Dim strLastWord As String = ""
        Dim strLimit As String = ""
        Dim intPos As Integer = 0
        Dim intLength As Integer = strJetSQL.Length

        While intPos < intLength
            Dim chr As Char = strJetSQL(intPos)

            If chr = "'"c OrElse chr = """"c Then
                ' A string literal; Jet takes both quote characters.
                Dim intEnd As Integer = FindLiteralEnd(strJetSQL, intPos, chr)
                Dim strValue As String = strJetSQL.Substring(intPos + 1, intEnd - intPos - 1).Replace(New String(chr, 2), chr)
                If strLastWord = "LIKE" Then
                    sbOut.Append(Quote(TranslateLikePattern(strValue)))
                    sbOut.Append(" ESCAPE '").Append(m_chrLIKE_ESCAPE).Append("'")
                Else
                    sbOut.Append(Quote(strValue))
                End If
                strLastWord = "'"
                intPos = intEnd + 1

            ElseIf chr = "["c Then
                ' A bracketed name passes as it is.
                Dim intEnd As Integer = strJetSQL.IndexOf("]"c, intPos)
                If intEnd < 0 Then intEnd = intLength - 1
                sbOut.Append(strJetSQL, intPos, intEnd - intPos + 1)
                strLastWord = "]"
                intPos = intEnd + 1

            ElseIf chr = "#"c AndAlso strJetSQL.IndexOf("#"c, intPos + 1) > intPos Then
                ' A date literal, written month first, as Jet reads it.
                Dim intEnd As Integer = strJetSQL.IndexOf("#"c, intPos + 1)
                Dim strText As String = strJetSQL.Substring(intPos + 1, intEnd - intPos - 1)
                Dim dteValue As Date
                If TryParseJetDate(strText, dteValue) Then
                    sbOut.Append(Quote(dteValue.ToString(m_strSQLITE_DATE_FORMAT, CultureInfo.InvariantCulture)))
                Else
                    Throw New FormatException("Date literal #" & strText & "# in the SQL cannot be read")
                End If
                strLastWord = "'"
                intPos = intEnd + 1

            ElseIf Char.IsLetter(chr) OrElse chr = "_"c Then
                Dim intEnd As Integer = intPos
                While intEnd < intLength AndAlso (Char.IsLetterOrDigit(strJetSQL(intEnd)) OrElse strJetSQL(intEnd) = "_"c)
                    intEnd += 1
                End While
                Dim strWord As String = strJetSQL.Substring(intPos, intEnd - intPos)
                Dim strUpper As String = strWord.ToUpperInvariant()
                intPos = intEnd

                If strUpper = "TRUE" AndAlso Not IsQualified(sbOut) Then
                    sbOut.Append("1")
                ElseIf strUpper = "FALSE" AndAlso Not IsQualified(sbOut) Then
                    sbOut.Append("0")
                ElseIf strUpper = "TOP" AndAlso (strLastWord = "SELECT" OrElse strLastWord = "DISTINCT") Then
                    ' SELECT TOP n: the count moves to a LIMIT at the end.
                    Dim intDigits As Integer = intPos
                    While intDigits < intLength AndAlso Char.IsWhiteSpace(strJetSQL(intDigits))
                        intDigits += 1
                    End While
                    Dim intDigitsEnd As Integer = intDigits
                    While intDigitsEnd < intLength AndAlso Char.IsDigit(strJetSQL(intDigitsEnd))
                        intDigitsEnd += 1
                    End While
                    If intDigitsEnd > intDigits Then
                        strLimit = strJetSQL.Substring(intDigits, intDigitsEnd - intDigits)
                        intPos = intDigitsEnd
                    Else
                        sbOut.Append(strWord)
                    End If
                Else
                    sbOut.Append(strWord)
                End If
                strLastWord = strUpper

            ElseIf Char.IsDigit(chr) Then
                Dim intEnd As Integer = intPos
                While intEnd < intLength AndAlso (Char.IsLetterOrDigit(strJetSQL(intEnd)) OrElse strJetSQL(intEnd) = "."c)
                    intEnd += 1
                End While
                sbOut.Append(strJetSQL, intPos, intEnd - intPos)
                strLastWord = "0"
                intPos = intEnd

            Else
                sbOut.Append(chr)
                If Not Char.IsWhiteSpace(chr) Then strLastWord = chr.ToString()
                intPos += 1
            End If
        End While

        If strLimit <> "" Then
            Dim strResult As String = sbOut.ToString().TrimEnd()
            If strResult.EndsWith(";") Then strResult = strResult.Substring(0, strResult.Length - 1).TrimEnd()
            Return strResult & " LIMIT " & strLimit
        End If

        Return sbOut.ToString()
    End Function

    ''' <summary>
    ''' A Jet LIKE pattern as an SQLite LIKE pattern with the escape character \.
    ''' </summary>
    Public Shared Function TranslateLikePattern(ByVal strJetPattern As String) As String
        Dim sbPattern As New StringBuilder(strJetPattern.Length + 4)
        Dim intPos As Integer = 0

        While intPos < strJetPattern.Length
            Dim chr As Char = strJetPattern(intPos)
            Select Case chr
                Case "*"c
                    sbPattern.Append("%"c)
                Case "?"c, "#"c
                    sbPattern.Append("_"c)
                Case "%"c, "_"c, m_chrLIKE_ESCAPE
                    sbPattern.Append(m_chrLIKE_ESCAPE).Append(chr)
                Case "["c
                    ' [x] is the literal x; a character list or range becomes one character of any kind.
                    Dim intEnd As Integer = strJetPattern.IndexOf("]"c, intPos + 1)
                    If intEnd = intPos + 2 Then
                        Dim chrLiteral As Char = strJetPattern(intPos + 1)
                        If chrLiteral = "%"c OrElse chrLiteral = "_"c OrElse chrLiteral = m_chrLIKE_ESCAPE Then sbPattern.Append(m_chrLIKE_ESCAPE)
                        sbPattern.Append(chrLiteral)
                        intPos = intEnd
                    ElseIf intEnd > intPos Then
                        sbPattern.Append("_"c)
                        intPos = intEnd
                    Else
                        sbPattern.Append(chr)
                    End If
                Case Else
                    sbPattern.Append(chr)
            End Select
            intPos += 1
        End While

        Return sbPattern.ToString()
    End Function

    ''' <summary>
    ''' Reads a date month first, as Jet does, else as the caller's culture wrote it.
    ''' </summary>
    Public Shared Function TryParseJetDate(ByVal strText As String, ByRef dteValue As Date) As Boolean
        Dim enmStyles As DateTimeStyles = DateTimeStyles.AllowWhiteSpaces
        If Date.TryParse(strText, CultureInfo.InvariantCulture, enmStyles, dteValue) Then Return True
        Return Date.TryParse(strText, CultureInfo.CurrentCulture, enmStyles, dteValue)
    End Function

    Private Shared Function FindLiteralEnd(ByVal strSQL As String, ByVal intStart As Integer, ByVal chrQuote As Char) As Integer
        Dim intPos As Integer = intStart + 1
        While intPos < strSQL.Length
            If strSQL(intPos) = chrQuote Then
                If intPos + 1 < strSQL.Length AndAlso strSQL(intPos + 1) = chrQuote Then
                    intPos += 2
                Else
                    Return intPos
                End If
            Else
                intPos += 1
            End If
        End While
        Throw New FormatException("Unclosed string literal in the SQL")
    End Function

    Private Shared Function Quote(ByVal strValue As String) As String
        Return "'" & strValue.Replace("'", "''") & "'"
    End Function

    ''' <summary>
    ''' True when the word just read follows a dot (table.True is a name, not the Boolean).
    ''' </summary>
    Private Shared Function IsQualified(ByVal sbOut As StringBuilder) As Boolean
        Return sbOut.Length > 0 AndAlso sbOut(sbOut.Length - 1) = "."c
    End Function

End Class

''' <summary>
''' Jet's Last(): the value of the last row of the group, in the order the rows are read.
''' </summary>
<SqliteFunction(Name:="Last", Arguments:=1, FuncType:=FunctionType.Aggregate)>
Public Class JetLastFunction
    Inherits SqliteFunction

    Public Overrides Sub [Step](ByVal args() As Object, ByVal stepNumber As Integer, ByRef contextData As Object)
        contextData = New Object() {args(0)}
    End Sub

    Public Overrides Function Final(ByVal contextData As Object) As Object
        If contextData Is Nothing Then Return DBNull.Value
        Return CType(contextData, Object())(0)
    End Function

End Class
