Option Strict On
Option Explicit On

Imports System.Diagnostics.Process
Imports System.IO.Directory
Imports System.IO.File
Imports System.IO.Path
Imports System.ServiceProcess
Imports System.ServiceProcess.ServiceControllerStatus

Imports Dart.PowerTCP.Zip

Public Class frmUpdater

    ''' <summary>
    ''' The form's Load event starts this timer, and its Tick handler does the whole update. It is
    ''' declared WithEvents so that the Handles clause on m_tmrUpdater_Tick stays bound after the
    ''' timer is created.
    ''' </summary>
    Private WithEvents m_tmrUpdater As Timer
    ''' <summary>
    ''' This log is shared by every method. The Load handler sets its Source, and each later
    ''' WriteEntry call depends on that.
    ''' </summary>
    Private m_objEventLog As New EventLog

    Private Sub frmUpdater_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Try

            'SET FORM SIZE EQUAL TO IMAGE SIZE
            Me.Size = picHappy.Size

            'SET UP TIMER TO CHECK FOR UPDATE
            m_tmrUpdater = New Timer()
            ' The first Tick fires 1500 ms after Load, which gives the form time to show before
            ' the update work blocks the UI thread.
            m_tmrUpdater.Interval = 1500
            m_tmrUpdater.Start()

            'NOW LOAD IMAGE TO SCREEN AND SET AS TOP LEVEL
            Me.SetTopLevel(True)
            Me.Show()

            Try
                ' Creating an event source needs rights the user may lack. A failure here shows a
                ' notice, and the updater still carries on.
                If Not System.Diagnostics.EventLog.SourceExists("ION Update") Then
                    System.Diagnostics.EventLog.CreateEventSource("ION Update", "ION")
                End If

                m_objEventLog.Source = "ION Update"
                m_objEventLog.WriteEntry("Updater initiated", EventLogEntryType.Information)
            Catch ex As Exception
                Dim strMessage As String = "ION Updater cannot write to the event log.  This may be " & _
                    "because the current logged on user does not have administrator rights on this machine.  The updater will " & _
                    "continue, however, we advise using an administrator account when preforming updates." & vbCr & vbCr & _
                    "Error Message = " & ex.Message
                MessageBox.Show(strMessage, "ION Updates", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try

        Catch ex As Exception
            m_objEventLog.WriteEntry(ex.ToString, EventLogEntryType.Error)
            ' The error dialog uses the name of the method that threw as its caption.
            MessageBox.Show(ex.Message, ex.TargetSite.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the update folder path ending in a backslash and creates the folder if it is
    ''' missing. The Tick handler strips "Updates\" from this path to get the install folder.
    ''' </summary>
    Private Function GetUpdateDirectory() As String

        Dim strUpdateDirectory As String = ""

        strUpdateDirectory = GetCurrentDirectory()
        strUpdateDirectory &= "Updates\"

        'SEE IF THIS DIRECTORY ALREADY EXISTS

        If Not Directory.Exists(strUpdateDirectory) Then Directory.CreateDirectory(strUpdateDirectory)

        Return strUpdateDirectory

    End Function

    Private Function IsIONinstalledAsAService() As Boolean

        ' The constructor only records the name. The service is looked up when ServiceName is read
        ' below.
        Dim objION As New ServiceController("ION Engine")
        Dim strName As String

        Try
            ' If no such service is installed, reading the name throws, and the Catch turns that
            ' into False.
            strName = objION.ServiceName

            If strName <> "" Then
                IsIONinstalledAsAService = True
            Else
                IsIONinstalledAsAService = False
            End If

        Catch ex As Exception
            IsIONinstalledAsAService = False
        End Try

    End Function


    Private Sub m_tmrUpdater_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_tmrUpdater.Tick

        Dim strPID As String = ""                    'PID OF MAIN ION APP

        Dim objStartInfo As ProcessStartInfo

        Try

            'STOP THE TIMER
            m_tmrUpdater.Stop()

            'IS THE MAIN APPLICATION RUNNING?
            TopLevel = False

            'WE NEED TO PAUSE THE MAIN APPLICATION AND WE CAN ONLY DO THIS IF WE GET PID IN OUR STARTUP ARGUMENTS
            If My.Application.CommandLineArgs.Count = 1 Then strPID = My.Application.CommandLineArgs(0).ToString

            If IsNumeric(strPID) Then

                'OKAY, SEE IF THE SERVICE EXISTS. IF SO, STOP IT
                Try

                    If IsIONinstalledAsAService() Then

                        Dim colServices As New ServiceController("ION Engine")

                        m_objEventLog.WriteEntry("ION service status = " & colServices.Status.ToString, EventLogEntryType.Information)

                        If colServices.Status = ServiceControllerStatus.Running Then
                            m_objEventLog.WriteEntry("Attempting to stop ION service...", EventLogEntryType.Information)
                            colServices.Stop()
                            ' If the service has not stopped within 15 s, WaitForStatus throws.
                            ' The Catch below then ends the program.
                            colServices.WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromMilliseconds(15000))

                            m_objEventLog.WriteEntry("ION service stopped", EventLogEntryType.Information)
                        End If
                    Else
                        m_objEventLog.WriteEntry("Attempting to stop ION engine...", EventLogEntryType.Information)
                        ' Only the first matching process is waited on. A False result from the
                        ' 15000 ms wait ends the program.
                        Dim lstIONServer() As System.Diagnostics.Process = GetProgramProcesses("ION_Engine")
                        If lstIONServer.Length > 0 Then
                            If Not WaitForProcessToExit(lstIONServer(0), 15000) Then
                                MessageBox.Show("Updater could not continue because ION engine is still running.", "Updater", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End
                            End If
                        End If

                    End If
                Catch ex As Exception
                    m_objEventLog.WriteEntry(ex.ToString, EventLogEntryType.Error)
                    MessageBox.Show("Updater could not continue because ION engine could not be stopped.", "Updater", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End
                End Try

                'HOW ABOUT THE CLIENT INTERFACE
                Try
                    ' If the client has already exited, GetProcessById throws. That error is only
                    ' logged, so the update goes ahead.
                    Dim objProcess As Process = GetProcessById(CInt(strPID), My.Computer.Name)
                    If Not objProcess Is Nothing Then
                        If Not WaitForProcessToExit(objProcess, 15000) Then
                            MessageBox.Show("Updater could not continue because ION client is still running", "Updater", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End
                        End If
                    End If
                Catch ex As Exception
                    m_objEventLog.WriteEntry(ex.ToString, EventLogEntryType.Error)
                End Try

            End If

            TopLevel = True

            'IS THERE A FILE TO UPDATE? FIND THE NEWEST TO UPDATE...otherwise we end this method...
            Dim strUpdateDirectory As String = GetUpdateDirectory()
            Dim strCurrentDirectory As String = strUpdateDirectory.Replace("Updates\", "")
            Dim strFiles() As String = GetFiles(strUpdateDirectory)

            'SORTS APPEAR TO BE BAD WITH FILE NAMES, AND DATES AREN'T WHAT YOU WOULD EXPECT. I'LL LOOP THROUGH AND GET MOST RECENT
            Dim strUpdateFile As String = ""

            For Each strFile As String In strFiles

                ' Only .zip files whose names contain both "[" and "]" qualify. The extension
                ' check is case-sensitive, so ".ZIP" is skipped.
                If strFile.Contains("[") And strFile.Contains("]") And GetExtension(strFile) = ".zip" Then
                    If strUpdateFile = "" Then
                        strUpdateFile = strFile
                    Else
                        ' Keeps the file with the latest write time. On a tie, the file found
                        ' first is kept.
                        If File.GetLastWriteTime(strFile) > File.GetLastWriteTime(strUpdateFile) Then
                            strUpdateFile = strFile
                        End If
                    End If
                End If

            Next

            m_objEventLog.WriteEntry("Update file = " & strUpdateFile, EventLogEntryType.Information)

            If strUpdateFile = "" Then
                MessageBox.Show("There is no update available!", "Updater", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.Close()
                Exit Sub
            End If

            'IF NECESSARY, CREATE A NEW TEMP DIRECTORY AND UNZIP
            strUpdateDirectory &= GetFileName(strUpdateFile).Replace("[", "").Replace("]", "").Replace(".zip", "") & "\"

            ' The folder name is the zip name with the brackets and ".zip" removed. For example,
            ' "[1.2].zip" becomes Updates\1.2\. CreateDirectory does nothing if the folder already
            ' exists.
            CreateDirectory(strUpdateDirectory)

            'LET'S GET CURRENT UPDATE VERSION
            Dim objArchive As Dart.PowerTCP.Zip.Archive

            objArchive = New Dart.PowerTCP.Zip.Archive()
            objArchive.Open(strUpdateFile)
            ' Existing files are always overwritten, so re-running the same update replaces an
            ' earlier extraction.
            objArchive.Overwrite = Dart.PowerTCP.Zip.Overwrite.Always
            objArchive.Unzip(strUpdateDirectory)

            'WE WILL BACKUP ORIGINAL VERSION FILES TO A NEW SUBDIRECTORY CALLED BACKUP. WILL USE OLD VERSION FROM NOW
            Dim strExistingVersion As String = ""
            Dim strNewDirectory As String = ""
            strFiles = GetFiles(strCurrentDirectory)

            For Each strFile As String In strFiles
                ' The version of the installed ION_Backup.exe names the backup folder. The loop
                ' stops at the first match.
                If GetFileName(strFile).ToLower = "ion_backup.exe" Then
                    strExistingVersion = System.Diagnostics.FileVersionInfo.GetVersionInfo(strFile).FileVersion
                    Exit For
                End If

            Next strFile

            If strExistingVersion = "" Then
                ' If no version was found, the current short date is used instead. Its "/"
                ' characters become "_" so the result is a valid folder name.
                strExistingVersion = (System.DateTime.Now.ToShortDateString).Replace("/", "_")
            End If

            'GET LIST OF NEW UPDATE FILES
            Dim strNewFiles() As String = GetFiles(strUpdateDirectory)

            'BACKUP OLD
            strNewDirectory = strCurrentDirectory & "Backup\" & strExistingVersion & "\"

            Try
                ' A failure here is only logged. The copy loop then runs into the missing folder,
                ' and its error reaches the outer Catch.
                If Not Directory.Exists(strNewDirectory) Then
                    CreateDirectory(strNewDirectory)
                End If
            Catch ex As Exception
                m_objEventLog.WriteEntry("Error creating backup of current version - " & ex.Message, EventLogEntryType.Error)
            End Try

            'COPY CURRENT TO NEW
            For Each strFile As String In strNewFiles
                ' Any file whose path contains the updater's executable name is neither backed up
                ' nor replaced.
                If Not strFile.ToLower.Contains("ion_updater.exe") Then

                    'BACKUP
                    If File.Exists(strCurrentDirectory & GetFileName(strFile)) Then
                        ' Only installed files that the update will replace are backed up, and an
                        ' earlier backup of the same version is overwritten.
                        Copy(strCurrentDirectory & GetFileName(strFile), strNewDirectory & GetFileName(strFile), True)
                    End If

                    'UPDATE
                    m_objEventLog.WriteEntry("Updating file - " & strCurrentDirectory & GetFileName(strFile), EventLogEntryType.Information)
                    ' GetFiles lists only the top level of the extracted folder, so files inside
                    ' subfolders of the archive are not installed.
                    Copy(strFile, strCurrentDirectory & GetFileName(strFile), True)

                End If

            Next strFile

            'WE ARE DONE...CLOSE THE UPDATER
            Me.Close()

            'RESTART THE SERVICE MAYBE?
            m_objEventLog.WriteEntry("Restarting ION...", EventLogEntryType.Information)
            ' Close does not end this handler, so the restart below still runs after the form is
            ' closed.
            objStartInfo = New ProcessStartInfo
            objStartInfo.Arguments = "/s"
            objStartInfo.FileName = "ION_Backup.exe"
            objStartInfo.WorkingDirectory = strCurrentDirectory
            ' The backup executable is started with the "/s" argument from the install folder.
            Start(objStartInfo)

        Catch ex As Exception
            ' Any failure in the steps above is logged and shown, and then End stops the whole
            ' process.
            TopLevel = False
            m_objEventLog.WriteEntry(ex.ToString, EventLogEntryType.Error)
            MessageBox.Show(ex.Message, "Auto-Update Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        End Try

    End Sub

End Class
