Imports System.Runtime
Imports System.IO
Imports System.Windows.Forms
Imports System.Management
Imports System.Data.SqlClient
Imports ION_Engine.ION_Engine
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.CallType
Imports System.Data.Odbc
Imports Microsoft.VisualBasic.MsgBoxResult
Imports System.Security.Cryptography
Imports System.Data.DataRow
Imports System.Data.DataTable
Imports System.Data.DataSet
Imports Dart.PowerTCP.Zip
Imports Dart.PowerTCP.Zip.TarGzArchive
Imports MemCompressor
Imports MemCompressor.MemCompressor
Imports System.ComponentModel
Imports System.ServiceProcess
Imports ION_Engine.Job
Imports System.Globalization
Imports Microsoft.VisualBasic.FirstDayOfWeek
Imports System.Net

Namespace ION_Engine

    Partial Public Class ION_Engine

#Region "Subs for Handling Messages From RemoteStations"

        ''' <summary>
        ''' Builds the human-readable "next run" text for a job as "Today @ time" or "long date @
        ''' time". It branches on ScheduleType. Unscheduled jobs give "N/A" and inactive ones give a
        ''' fixed phrase. An AutoOwner job takes its text from its parent job. A type that matches
        ''' no branch returns an empty string.
        ''' </summary>
        Private Function DetermineNextRunForJob(ByVal objJob As Job) As String
            If objJob.Scheduled = False Then Return "N/A"
            Dim strNextRun As String = ""
            Dim blnValidDay As Boolean = False
            ' Inactive jobs skip every schedule calculation, so the fixed phrase is returned for
            ' all schedule types, AutoOwner included.
            If objJob.Status = Job.JobStatuses.Inactive Then
                strNextRun = "Scheduled but inactive"
            Else

                If objJob.ScheduleType = Job.ScheduleTypes.Hourly Then
                    Dim dteNextRun As DateTime
                    ' A LastRan year of 1900 is treated as "has not run yet", so the interval is
                    ' counted from LastUpdated instead. For example, with LastUpdated at 09:00 and
                    ' an interval of 3, the first candidate is 12:00.
                    If objJob.LastRan.Year = 1900 Then
                        dteNextRun = objJob.LastUpdated.AddHours(Convert.ToDouble(objJob.ScheduleInterval))
                    Else
                        dteNextRun = objJob.LastRan.AddHours(Convert.ToDouble(objJob.ScheduleInterval))
                    End If

                    ' Walks forward until the candidate falls on a weekday whose flag is set on
                    ' the job. A rejected day moves the candidate to midnight of the next day, so
                    ' the run shows at 00:00 on the first allowed day rather than at the original
                    ' hour.
                    Do
                        Select Case dteNextRun.DayOfWeek
                            Case DayOfWeek.Sunday
                                blnValidDay = objJob.Sunday
                            Case DayOfWeek.Monday
                                blnValidDay = objJob.Monday
                            Case DayOfWeek.Tuesday
                                blnValidDay = objJob.Tuesday
                            Case DayOfWeek.Wednesday
                                blnValidDay = objJob.Wednesday
                            Case DayOfWeek.Thursday
                                blnValidDay = objJob.Thursday
                            Case DayOfWeek.Friday
                                blnValidDay = objJob.Friday
                            Case DayOfWeek.Saturday
                                blnValidDay = objJob.Saturday
                        End Select
                        If blnValidDay = False Then
                            dteNextRun = dteNextRun.AddDays(1)
                            dteNextRun = dteNextRun.Date
                        End If
                    Loop Until blnValidDay = True

                    ' A candidate already in the past, such as an overdue hourly job, is shown as
                    ' due now rather than at a past time.
                    If DateDiff(DateInterval.Minute, Now, dteNextRun) < 0 Then
                        dteNextRun = Now()
                    End If

                    ' Only the calendar date decides between the short "Today" form and the full
                    ' long-date form.
                    If Now.Date = dteNextRun.Date Then
                        strNextRun = "Today @ " & dteNextRun.ToShortTimeString()
                    Else
                        strNextRun = dteNextRun.ToLongDateString() & " @ " & dteNextRun.ToShortTimeString()
                    End If

                ElseIf objJob.ScheduleType = Job.ScheduleTypes.Daily Then
                    ' Joins today's date string with the scheduled time string and lets Visual
                    ' Basic convert the result to a Date using the current culture. If the time
                    ' has already passed today, the next line moves the candidate to tomorrow.
                    Dim dteNextRun As Date = DateTime.Today.ToShortDateString & " " & objJob.ScheduleTime.ToShortTimeString

                    If DateDiff(DateInterval.Minute, DateTime.Now, dteNextRun) < 0 Then
                        dteNextRun = dteNextRun.AddDays(1)
                    End If

                    ' Skips days whose weekday flag is off. On an allowed day it still pushes past
                    ' any time already gone and forces another pass. For example, a Monday-only
                    ' job checked on Monday after its time lands on the following Monday.
                    Do
                        Select Case dteNextRun.DayOfWeek
                            Case DayOfWeek.Sunday
                                blnValidDay = objJob.Sunday
                            Case DayOfWeek.Monday
                                blnValidDay = objJob.Monday
                            Case DayOfWeek.Tuesday
                                blnValidDay = objJob.Tuesday
                            Case DayOfWeek.Wednesday
                                blnValidDay = objJob.Wednesday
                            Case DayOfWeek.Thursday
                                blnValidDay = objJob.Thursday
                            Case DayOfWeek.Friday
                                blnValidDay = objJob.Friday
                            Case DayOfWeek.Saturday
                                blnValidDay = objJob.Saturday
                        End Select
                        If blnValidDay = False Then
                            dteNextRun = dteNextRun.AddDays(1)
                        Else
                            If DateDiff(DateInterval.Minute, Now, dteNextRun) < 0 Then
                                dteNextRun = dteNextRun.AddDays(1)
                                blnValidDay = False
                            End If
                        End If
                    Loop Until blnValidDay = True

                    ' Chooses the "Today" wording by comparing only the day-of-month numbers of
                    ' now and the candidate.
                    If Now.Day = dteNextRun.Day Then
                        strNextRun = "Today @ " & dteNextRun.ToShortTimeString()
                    Else
                        strNextRun = dteNextRun.ToLongDateString() & " @ " & dteNextRun.ToShortTimeString()
                    End If

                ElseIf objJob.ScheduleType = Job.ScheduleTypes.Monthly Then
                    Dim dteNextRun As Date
                    Dim intDaysInMonth As Integer
                    ' ScheduleInterval is used as the day of the month here, and the value 31
                    ' means the last day of whatever month it is. For example, in April, 31 gives
                    ' April 30.
                    If objJob.ScheduleInterval = 31 Then
                        intDaysInMonth = DateTime.DaysInMonth(DateTime.Now.Year, DateTime.Now.Month)
                        ' The date is built as text in M/d/yyyy form and parsed with the en-US
                        ' culture, so the parse does not depend on the machine's regional
                        ' settings.
                        dteNextRun = DateTime.ParseExact(DateTime.Now.Month & "/" & intDaysInMonth & "/" & DateTime.Now.Year, "M/d/yyyy", CultureInfo.GetCultureInfoByIetfLanguageTag("en-US"))
                    Else
                        ' Clamps the requested day to the length of the current month, so a day
                        ' such as 29 in a 28-day February still produces a parseable date.
                        dteNextRun = DateTime.ParseExact(DateTime.Now.Month & "/" & Math.Min(objJob.ScheduleInterval, DateTime.DaysInMonth(DateTime.Now.Year, DateTime.Now.Month)) & "/" & DateTime.Now.Year, "M/d/yyyy", CultureInfo.GetCultureInfoByIetfLanguageTag("en-US"))
                    End If
                    ' Replaces the time of day with the job's ScheduleTime, again through a
                    ' string-to-Date conversion.
                    dteNextRun = dteNextRun.ToShortDateString() & " " & objJob.ScheduleTime.ToShortTimeString

                    ' Advances one day at a time until two things are true: the day matches
                    ' ScheduleInterval (or is a month's last day when the interval is 31), and the
                    ' moment is strictly in the future. For example, day 15 checked on 20 March
                    ' starts at 15 March and stops at 15 April.
                    While ((dteNextRun.Day = objJob.ScheduleInterval Or (objJob.ScheduleInterval = 31 And dteNextRun.Day = DateTime.DaysInMonth(dteNextRun.Year, dteNextRun.Month))) And DateDiff(DateInterval.Minute, DateTime.Now, dteNextRun) > 0) = False
                        dteNextRun = dteNextRun.AddDays(1)
                    End While

                    ' Treats the run as today only when both the day and the month match the
                    ' current date.
                    If Now.Day = dteNextRun.Day = True And Now.Month = dteNextRun.Month Then
                        strNextRun = "Today @ " & dteNextRun.ToShortTimeString()
                    Else
                        strNextRun = dteNextRun.ToLongDateString() & " @ " & dteNextRun.ToShortTimeString()
                    End If

                ElseIf objJob.ScheduleType = Job.ScheduleTypes.AutoOwner Then

                    'change the next run to be the same as its owner
                    Dim objBackupJob As New BackupJob
                    ' Loads the parent job by ParentJobID and recurses with the same rules. If the
                    ' load does not succeed, the text stays empty.
                    If objBackupJob.SetByID(objJob.ParentJobID) = BaseObj.ReturnValue.Success Then
                        strNextRun = DetermineNextRunForJob(objBackupJob)
                        ' Rewords the inactive message so the user can tell that the parent, not
                        ' this job, is inactive.
                        If strNextRun = "Scheduled but inactive" Then strNextRun = "Scheduled but owner inactive"
                    End If
                End If
            End If

            Return strNextRun
        End Function

        ''' <summary>
        ''' Runs a SQL query received from a remote station and returns the result set in a reply.
        ''' The reply is sent with the same transmission ID so the requester can pair it with its
        ''' request.
        ''' </summary>
        Private Sub HandleQueryRequest(ByVal strXML As String, ByVal objRM As RemoteStation, ByVal intTransmissionID As Integer)
            ' The SQL is pulled out of the message before the Try, so a malformed message throws
            ' to the caller and gets no failure reply.
            Dim strSQL As String = GetExecuteSQLMessage(strXML)
            Try
                ' A BaseObj built with empty arguments is used only as a way to run the statement.
                Dim objBaseObj As New BaseObj("", "", "", Nothing)
                Dim objResults As System.Data.DataSet = objBaseObj.ExecuteQuery(strSQL)
                Dim strReply As String = CreateQueryReply(True, objResults, "")
                GetQueryReply(strReply)
                objRM.SendMessage(strReply, intTransmissionID, DateTime.Now)
            Catch Ex As Exception
                g_objLogger.Log(Ex, "Error executing query from remote station")
                objRM.SendMessage(CreateQueryReply(False, Nothing, Ex.Message), intTransmissionID, DateTime.Now)
            End Try
        End Sub

        ''' <summary>
        ''' Same pattern as the query handler, but returns the count of affected rows. On failure
        ''' the count is sent as 0 along with the error text.
        ''' </summary>
        Private Sub HandleNonQueryRequest(ByVal strXML As String, ByVal objRM As RemoteStation, ByVal intTransmissionID As Integer)
            Dim strSQL As String = GetExecuteSQLMessage(strXML)
            Try
                Dim objBaseObj As New BaseObj("", "", "", Nothing)
                Dim intRowsAffected As Integer = objBaseObj.ExecuteNonQuery(strSQL)
                objRM.SendMessage(CreateNonQueryReply(True, intRowsAffected, ""), intTransmissionID, DateTime.Now)
            Catch Ex As Exception
                g_objLogger.Log(Ex, "Error executing non query from remote station")
                objRM.SendMessage(CreateNonQueryReply(False, 0, Ex.Message), intTransmissionID, DateTime.Now)
            End Try
        End Sub

        ''' <summary>
        ''' Same pattern again for a single value. The scalar result is handled as a string, and on
        ''' failure an empty string is sent with the error.
        ''' </summary>
        Private Sub HandleScalarRequest(ByVal strXML As String, ByVal objRM As RemoteStation, ByVal intTransmissionID As Integer)
            Dim strSQL As String = GetExecuteSQLMessage(strXML)

            Try
                Dim objBaseObj As New BaseObj("", "", "", Nothing)
                Dim strResults As String = objBaseObj.ExecuteScalar(strSQL)
                objRM.SendMessage(CreateScalarReply(True, strResults, ""), intTransmissionID, DateTime.Now)
            Catch Ex As Exception
                g_objLogger.Log(Ex, "Error executing scalar query from remote station")
                objRM.SendMessage(CreateScalarReply(False, "", Ex.Message), intTransmissionID, DateTime.Now)
            End Try
        End Sub

        ''' <summary>
        ''' Applies a DataSet sent by the remote station and replies with the number of rows
        ''' affected.
        ''' </summary>
        Private Sub HandleUpdateRequest(ByVal strXML As String, ByVal objRM As RemoteStation, ByVal intTransmissionID As Integer)
            Try
                Dim dstUpdate As DataSet = GetUpdateRequest(strXML)
                Dim objBaseObj As New BaseObj("", "", "", Nothing)
                Dim intRowsAffected As Integer = 0
                ' The inner Try catches failures of the update itself and replies without logging.
                ' The outer Try catches failures in reading the request and logs them. If Update
                ' throws, intRowsAffected is still 0 in the reply.
                Try
                    intRowsAffected = objBaseObj.Update(dstUpdate)
                    objRM.SendMessage(CreateUpdateReply(True, "", intRowsAffected), intTransmissionID, DateTime.Now)
                Catch Ex As Exception
                    objRM.SendMessage(CreateUpdateReply(False, Ex.Message, intRowsAffected), intTransmissionID, DateTime.Now)
                End Try
            Catch Ex As Exception
                g_objLogger.Log(Ex, "Error executing update query from remote station")
                objRM.SendMessage(CreateUpdateReply(False, Ex.Message, 0), intTransmissionID, DateTime.Now)
            End Try
        End Sub

        ''' <summary>
        ''' Saves new global settings sent by a remote station and reloads them. It rebinds the
        ''' listener if the port changed, replies with success, and then tells the Universe Point
        ''' server about changed receive or email settings.
        ''' </summary>
        Private Sub HandleUpdateGlobalSettingsRequest(ByVal strXML As String, ByVal objRM As RemoteStation, ByVal intTransmissionID As Integer)
            Try
                Try
                    Dim dstUpdate As DataSet = GetUpdateRequest(strXML)
                    Dim objBaseObj As New BaseObj("", "", "", Nothing)
                    ' This instance is created before the update is applied. The comparisons below
                    ' test it field by field against the refreshed m_objGlobalSettings to decide
                    ' which notifications to send.
                    Dim objThisGlobalSettings As New GlobalSettings
                    objBaseObj.Update(dstUpdate)
                    ' Refresh must follow Update so the port check and the comparisons below see
                    ' the values just written.
                    m_objGlobalSettings.Refresh()
                    ' The old listener is stopped before a new LocalStation is built on the new
                    ' port. A failure here is only logged, so the remote station still gets a
                    ' success reply.
                    If m_objGlobalSettings.ServicePort <> LocalStation.ListeningPort Then
                        Try
                            g_objLogger.Log("Changing ION Engine listening port from " & LocalStation.ListeningPort.ToString & " to " & m_objGlobalSettings.ServicePort.ToString, EventLogEntryType.Information)
                            LocalStation.StopListening()
                            LocalStation = New LocalStation(IPAddress.Any, m_objGlobalSettings.ServicePort, m_objGlobalSettings.StationID, m_objGlobalSettings.SendBufferSize, m_objGlobalSettings.ReceiveBufferSize, m_isyInvoker)
                            LocalStation.Listen(m_objGlobalSettings.ServicePort)
                        Catch Ex As Exception
                            g_objLogger.Log(Ex, "Error changin listening port")
                        End Try
                    End If

                    ' Success is reported before the notification steps below. If one of them
                    ' throws, the inner Catch sends a second reply, a failure one, under the same
                    ' transmission ID.
                    objRM.SendMessage(CreateUpdateGlobalSettingsReply(True, "", 0), intTransmissionID, DateTime.Now)

                    With m_objGlobalSettings
                        'Check if temporary allocated space needs to be refreshed
                        If objThisGlobalSettings.ReceiveState <> .ReceiveState Or objThisGlobalSettings.ReceivePath <> .ReceivePath Or objThisGlobalSettings.AllocatedSpace <> .AllocatedSpace Then
                            Dim intCurrentUsedSpace As Integer
                            Dim lngCurrentUsedSpace As Long = GetSizeOfFolder(.ReceivePath, False, 0)
                            ' Divides the folder size by 1024 twice, a factor of 1,048,576, and
                            ' stores it in a Long. For example, 5,242,880 becomes 5.
                            lngCurrentUsedSpace = lngCurrentUsedSpace / 1024 / 1024
                            ' Holds the allocated space minus the space in use. For example, 500
                            ' allocated and 120 used gives 380.
                            intCurrentUsedSpace = .AllocatedSpace - lngCurrentUsedSpace

                            SendSettingsUpdatedToUniversePoint(.ReceiveState = GlobalSettings.ReceiveStates.Active, .ReceivePath, .ReceiveNamingConvention, .PurgeRule, .PurgeValue, .AllocatedSpace, intCurrentUsedSpace)
                        End If

                        'check if email settings should be sent to the universe point server
                        If objThisGlobalSettings.EmailJobNotificationType <> .EmailJobNotificationType Or objThisGlobalSettings.EmailAutoNotificationType <> .EmailAutoNotificationType Or objThisGlobalSettings.EmailNotificationAddresses <> .EmailNotificationAddresses Or objThisGlobalSettings.EmailNotificationTime <> .EmailNotificationTime Or objThisGlobalSettings.EmailNotificationSubject <> .EmailNotificationSubject Then
                            'reconstruct email info
                            Dim strEAs As String() = Split(.EmailNotificationAddresses, ";")
                            ' The array is sized for every entry that Split returns, because some
                            ' entries may turn out blank. It is trimmed to the filled count after
                            ' the loop.
                            Dim arrEAs(strEAs.Length - 1) As MessageTranslator.EmailAddressInfo
                            Dim intIndex As Integer = 0
                            For Each strEA As String In strEAs
                                ' Blank entries, such as those produced by a trailing or doubled
                                ' ";", are skipped and do not take an array slot.
                                If strEA.Trim = "" Then Continue For
                                ' Each entry is either "Name|Email" or just "Email". When there is
                                ' no "|", the whole entry becomes the address and the name is left
                                ' empty.
                                Dim strEAInfo As String() = Split(strEA, "|")
                                If strEAInfo.Length < 2 Then
                                    arrEAs(intIndex).Name = ""
                                    arrEAs(intIndex).Email = strEAInfo(0)
                                Else
                                    arrEAs(intIndex).Name = strEAInfo(0)
                                    arrEAs(intIndex).Email = strEAInfo(1)
                                End If
                                intIndex += 1
                            Next
                            ' Shrinks the array to the entries actually filled. If every entry was
                            ' blank, intIndex is 0 and ReDim to -1 leaves a zero-length array.
                            ReDim Preserve arrEAs(intIndex - 1)

                            SendEmailNotificationSettingsUpdatedToUniversePoint(.EmailJobNotificationType, arrEAs, .EmailNotificationSubject, .EmailNotificationTime, .EmailAutoNotificationType, .EmailInactivityNotificationValue)
                        End If
                    End With
                Catch Ex As Exception
                    objRM.SendMessage(CreateUpdateGlobalSettingsReply(False, Ex.Message, 0), intTransmissionID, DateTime.Now)
                End Try
            Catch Ex As Exception
                g_objLogger.Log(Ex, "Error executing update query from remote station")
                objRM.SendMessage(CreateUpdateGlobalSettingsReply(False, Ex.Message, 0), intTransmissionID, DateTime.Now)
            End Try

        End Sub

        ''' <summary>
        ''' Writes each value listed in the request under the single key path the request names,
        ''' then replies with success. Registry.SetValue creates the key if it is missing. The first
        ''' failure stops the loop, and values already written stay written.
        ''' </summary>
        Private Sub HandleRegistryUpdateRequest(ByVal strMsg As String, ByVal objRM As RemoteStation, ByVal intTransmissionID As Integer)
            Try
                Dim rgRegistryData As MessageTranslator.rgRegistryInfo = MessageTranslator.GetRegistryUpdateRequest(strMsg)
                For Each rgValueInfo As MessageTranslator.rgValueInfo In rgRegistryData.stcValueInfo
                    Registry.SetValue(rgRegistryData.strKey, rgValueInfo.strValueName, rgValueInfo.strValueData)
                Next
                objRM.SendMessage(CreateRegistryActionReply(True, ""), intTransmissionID, DateTime.Now)
            Catch Ex As Exception
                g_objLogger.Log(Ex, "Error executing update query from remote station")
                objRM.SendMessage(CreateRegistryActionReply(False, Ex.Message), intTransmissionID, DateTime.Now)
            End Try
        End Sub

        ''' <summary>
        ''' Looks up each listed value under the request's key. The reply carries only a success
        ''' flag and an error message.
        ''' </summary>
        Private Sub HandleRegistryValueRequest(ByVal strMsg As String, ByVal objRM As RemoteStation, ByVal intTransmissionID As Integer)
            Try
                Dim rgRegistryData As MessageTranslator.rgRegistryInfo = MessageTranslator.GetRegistryValueRequest(strMsg)
                For Each rgValueInfo As MessageTranslator.rgValueInfo In rgRegistryData.stcValueInfo
                    Registry.GetValue(rgRegistryData.strKey, rgValueInfo.strValueName, rgValueInfo.strValueData)
                Next
                objRM.SendMessage(CreateRegistryActionReply(True, ""), intTransmissionID, DateTime.Now)
            Catch Ex As Exception
                g_objLogger.Log(Ex, "Error executing update query from remote station")
                objRM.SendMessage(CreateRegistryActionReply(False, Ex.Message), intTransmissionID, DateTime.Now)
            End Try
        End Sub

        ''' <summary>
        ''' Replies to the TalroTixServer connection rather than to a RemoteStation. It sends the
        ''' database path from BaseObj, and no transmission ID is involved.
        ''' </summary>
        Private Sub HandleDBRequest()
            Dim objSettings As New GlobalSettings
            Dim strPath As String = BaseObj.GetDatabasePath()
            Dim strMessage As String = CreateStationDBReply(strPath)
            TalroTixServer.SendMessage(strMessage)
        End Sub

        ''' <summary>
        ''' Reports true when the path names either an existing file or an existing directory. The
        ''' path is echoed back in the reply.
        ''' </summary>
        Private Sub HandlePathExistsRequest(ByVal strXML As String, ByVal objRM As RemoteStation, ByVal intTransmissionID As Integer)
            Dim strPath As String = GetPathExistsRequest(strXML)
            Dim blnExists As Boolean = False
            If File.Exists(strPath) Or Directory.Exists(strPath) Then blnExists = True
            Dim strMessage As String = CreatePathExistsReply(blnExists, strPath)
            objRM.SendMessage(strMessage, intTransmissionID, DateTime.Now)
        End Sub

        ''' <summary>
        ''' Returns whatever SQL Server instance list SqlServer finds. There is no Try here, so an
        ''' exception goes to the caller instead of into a reply.
        ''' </summary>
        Private Sub HandleSQLAvailableInstancesRequest(ByVal strXML As String, ByVal objRM As RemoteStation, ByVal intTransmissionID As Integer)
            Dim alServerInstances As ArrayList = SqlServer.GetAvailableSQLServerInstances()
            Dim strReply As String = CreateSQLAvailableInstancesReply(alServerInstances)
            objRM.SendMessage(strReply, intTransmissionID, DateTime.Now)
        End Sub

        Private Sub HandleSQLDatabasesRequest(ByVal strXML As String, ByVal objRM As RemoteStation, ByVal intTransmissionID As Integer)
            ' The request is parsed outside the Try. Errors while listing databases become a
            ' failure reply that still names the server that was asked for.
            Dim objDatabaseRequest As MessageTranslator.xoSQLDatabaseRequest = MessageTranslator.GetSQLDatabaseRequest(strXML)
            Dim strReply As String
            Try
                Dim alDatabases As ArrayList = SqlServer.GetDatabasesFromSQLServer(objDatabaseRequest.strServerName, objDatabaseRequest.blnUseNTAuthentication, objDatabaseRequest.strUserName, objDatabaseRequest.strPassword)
                strReply = CreateSQLDatabaseReply(True, objDatabaseRequest.strServerName, alDatabases, "")
            Catch Ex As Exception
                strReply = CreateSQLDatabaseReply(False, objDatabaseRequest.strServerName, Nothing, Ex.Message)
                g_objLogger.Log(Ex, "Error retrieving SQL databases")
            End Try
            objRM.SendMessage(strReply, intTransmissionID, DateTime.Now)
        End Sub

        Private Sub HandleSQLokRequest(ByVal strXML As String, ByVal objRM As RemoteStation, ByVal intTransmissionID As Integer)
            Dim strReply As String
            Dim strResults As String = ""
            ' The reply's flag follows IsSQLDMOInstalled. The text it fills into strResults is not
            ' sent on.
            If SqlServer.IsSQLDMOInstalled(strResults) Then
                strReply = CreateSQLokReply(True, "")
            Else
                strReply = CreateSQLokReply(False, "The SQL client is not installed or is not availble on this station")
            End If
            objRM.SendMessage(strReply, intTransmissionID, DateTime.Now)
        End Sub

        ''' <summary>
        ''' Gathers Outlook data file paths on this machine. On error, the log entry has no extra
        ''' message and the reply carries the exception text with no paths.
        ''' </summary>
        Private Sub HandleOutlookStorePathsRequest(ByVal strXML As String, ByVal objRM As RemoteStation, ByVal intTransmissionID As Integer)
            Dim strReply As String
            Try
                Dim alStorePaths As ArrayList = Outlook.GetOutlookFilePaths(False)
                strReply = CreateOutlookStorePathsReply(True, "", alStorePaths)
            Catch Ex As Exception
                g_objLogger.Log(Ex, "")
                strReply = CreateOutlookStorePathsReply(False, Ex.Message, Nothing)
            End Try
            objRM.SendMessage(strReply, intTransmissionID, DateTime.Now)
        End Sub

        ''' <summary>
        ''' Reads the Exchange storage groups of the local computer by its machine name and replies
        ''' with their names.
        ''' </summary>
        Private Sub HandleExchangeStorageGroupsRequest(ByVal strXML As String, ByVal objRM As RemoteStation, ByVal intTransmissionID As Integer)
            Dim strReply As String
            Try
                Dim alStorageGroups As New ArrayList
                Dim objExchangeServer As ExchangeServer = ExchangeBackerUpper.GetStorageGroupData(My.Computer.Name)
                ' No server object and an empty group list are both turned into exceptions, so
                ' they reach the requester through the same failure reply as any other error.
                If Not objExchangeServer Is Nothing Then
                    If objExchangeServer.StorageGroups.Count > 0 Then
                        For x As Integer = 0 To objExchangeServer.StorageGroups.Count - 1
                            alStorageGroups.Add(objExchangeServer.StorageGroups(x).StorageGroupName)
                        Next
                        strReply = CreateExchangeStorageGroupsReply(True, "", My.Computer.Name, alStorageGroups)
                    Else
                        Throw New System.Exception("There were no Exchange storage groups found on the server specified.")
                    End If
                Else
                    Throw New System.Exception("Could not connect to Exchange server")
                End If

            Catch Ex As Exception
                g_objLogger.Log(Ex, "")
                strReply = CreateExchangeStorageGroupsReply(False, Ex.Message, My.Computer.Name, Nothing)
            End Try
            objRM.SendMessage(strReply, intTransmissionID, DateTime.Now)
        End Sub

        ''' <summary>
        ''' Builds a one-table DataSet describing each open connection, with every column holding
        ''' display text, and sends it to the requester.
        ''' </summary>
        Private Sub HandleConnectedStationsRequest(ByVal objRemoteStations As RemoteStationCollection, ByVal objRM As RemoteStation, ByVal intTransmissionID As Integer)
            Dim dstStations As New DataSet("Connected Stations")
            Dim dtbStations As New DataTable("Stations")
            dtbStations.Columns.Add("ID")
            dtbStations.Columns.Add("Name")
            dtbStations.Columns.Add("IP Address")
            dtbStations.Columns.Add("Port")
            dtbStations.Columns.Add("Connected Since")
            dtbStations.Columns.Add("Down Speed")
            dtbStations.Columns.Add("Up Speed")
            dtbStations.Columns.Add("Data Sent")
            dtbStations.Columns.Add("Data Received")

            ' One StoredStations object is reused for every row. Each SetByID call reloads it
            ' before its Name is read.
            Dim objThisStation As New StoredStations
            For x As Integer = 0 To objRemoteStations.Count - 1
                Dim rwStation As DataRow = dtbStations.NewRow
                rwStation.Item("ID") = objRemoteStations.Item(x).StationID.ToString
                ' Station ID 1 is always named the Universe Point Server, and a loopback address
                ' is named the ION Engine. Only other stations are looked up by ID, and "Unknown"
                ' is used when the lookup fails.
                If objRemoteStations.Item(x).StationID = 1 Then
                    rwStation.Item("Name") = "Universe Point Server"
                ElseIf objRemoteStations.Item(x).IPAddress = "127.0.0.1" Then
                    rwStation.Item("Name") = "ION Engine"
                Else
                    If objThisStation.SetByID(objRemoteStations.Item(x).StationID) = BaseObj.ReturnValue.Success Then
                        rwStation.Item("Name") = objThisStation.Name
                    Else
                        rwStation.Item("Name") = "Unknown"
                    End If
                End If
                rwStation.Item("IP Address") = objRemoteStations.Item(x).IPAddress
                rwStation.Item("Port") = objRemoteStations.Item(x).Port.ToString
                rwStation.Item("Connected Since") = objRemoteStations.Item(x).TimeConnected
                ' Speeds are rounded to two decimals with a KB/s suffix. For example, 12.3456
                ' becomes "12.35 KB/s".
                rwStation.Item("Down Speed") = Strings.Format(objRemoteStations.Item(x).CurrentReceiveSpeed, "0.00") & " KB/s"
                rwStation.Item("Up Speed") = Strings.Format(objRemoteStations.Item(x).CurrentSendSpeed, "0.00") & " KB/s"
                ' Byte totals are turned into readable size text by
                ' Formatter.GetSizeFromByteCount.
                rwStation.Item("Data Sent") = Formatter.GetSizeFromByteCount(objRemoteStations.Item(x).TotalBytesSent)
                rwStation.Item("Data Received") = Formatter.GetSizeFromByteCount(objRemoteStations.Item(x).TotalBytesReceived)
                dtbStations.Rows.Add(rwStation)
            Next
            dstStations.Tables.Add(dtbStations)

            Dim strReply As String = CreateConnectedStationsReply(dstStations)
            objRM.SendMessage(strReply, intTransmissionID, DateTime.Now)
        End Sub

        ''' <summary>
        ''' Sends the requester a snapshot of the current incoming transfers as built by
        ''' CreateIncomingTransferStatsDataSet.
        ''' </summary>
        Private Sub HandleIncomingTransferStatsRequest(ByVal objRM As RemoteStation, ByVal intTransmissionID As Integer)
            Dim dstCurrentTransfers As DataSet = CreateIncomingTransferStatsDataSet()
            Dim strReply As String = CreateIncomingTransferStatsReply(dstCurrentTransfers)
            objRM.SendMessage(strReply, intTransmissionID, DateTime.Now)
        End Sub
#End Region

    End Class

End Namespace
