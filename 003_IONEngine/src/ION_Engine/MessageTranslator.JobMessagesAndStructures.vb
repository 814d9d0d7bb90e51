' Converts job data between DataTables and XML message strings, and declares the message-type
' codes and plain structures that the rest of MessageTranslator exchanges. CreateAllJobsReply and
' CreateJobInfoReply build a detached element named by m_strNOD_UP, with a T attribute holding an
' EventTypes code as decimal text. They add child elements and return the element's OuterXml. Each
' Get function parses its string through GetTopNode and reads children by element name or XPath.
' Table data passes through temporary files: a DataTable is written with WriteXml and reloaded, or
' a node is saved out, and the file is deleted afterwards. Builders and readers must agree on
' element names such as Jobs, Job, JobFiles and the TalroTix root.
Imports System.Xml
Imports System.IO
Imports Dart.PowerTCP.Zip


Namespace ION_Engine
Partial Class MessageTranslator

#Region "Constants"

#End Region

#Region "Job Messages"

    ''' <summary>
    ''' Serializes a whole job table into one reply string. The table is written to a temporary file
    ''' with WriteXml and read back with XmlDocument.Load, so the XML parser builds the node tree.
    ''' Its root is then deep-imported into xmlDoc and wrapped as top element, then jobs wrapper,
    ''' then table root.
    ''' </summary>
    Friend Shared Function CreateAllJobsReply(ByVal dtJobs As DataTable) As String
        Dim xmlAttr As XmlAttribute
        Dim nodJobsData, nodJobs, nodTop As XmlNode
        Dim xmlTemp As XmlDocument
        Dim xmlDoc As New XmlDocument

        ' The top element is created by xmlDoc but never appended to it. OuterXml works on the
        ' detached node, and xmlDoc only serves as owner document for the nodes added below.
        nodTop = xmlDoc.CreateElement(m_strNOD_UP)
        xmlAttr = xmlDoc.CreateAttribute("T")
        ' CStr on an enum member yields its underlying number, so T is written as "301" here, not
        ' as the member name.
        xmlAttr.Value = CStr(EventTypes.AllJobsReply)
        nodTop.Attributes.Append(xmlAttr)

        xmlTemp = New XmlDocument
        ' Path.GetTempFileName creates an empty file with a unique name, which WriteXml then
        ' overwrites with the table.
        Dim strTempFile As String = Path.GetTempFileName()
        dtJobs.WriteXml(strTempFile)
        xmlTemp.Load(strTempFile)
        ' The file is only needed to carry the table into xmlTemp, so it is removed as soon as
        ' Load has read it.
        If File.Exists(strTempFile) Then File.Delete(strTempFile)

        ' ChildNodes(1) takes the second top-level node of the loaded document, not the first, so
        ' the code relies on the table's root element coming after a leading node such as the XML
        ' declaration. ImportNode with True copies the whole subtree into xmlDoc's ownership; a
        ' node still owned by xmlTemp cannot be appended to an element of xmlDoc.
        nodJobsData = xmlDoc.ImportNode(xmlTemp.ChildNodes(1), True)
        nodJobs = xmlDoc.CreateElement(m_strNOD_JOBS)

        Dim strXML As String
        ' A failure to append is printed to the debug output and swallowed. The reply is still
        ' produced, but its jobs wrapper is empty.
        Try
            nodJobs.AppendChild(nodJobsData)
        Catch ex As Exception
            Debug.Print(ex.Message)
        End Try

        nodTop.AppendChild(nodJobs)
        ' OuterXml serializes the top element with its attribute and all descendants: a T="301"
        ' element wrapping the jobs element, which wraps the table root and its rows.
        strXML = nodTop.OuterXml
        Return strXML
    End Function


    ''' <summary>
    ''' Parses a reply in the shape CreateAllJobsReply builds. The table subtree is copied into a
    ''' fresh document and saved to a temporary file, which is deleted again before returning. The
    ''' only value carried back is the FunID text read from the top node.
    ''' </summary>
    Friend Shared Function GetAllJobsReply(ByVal strMsg As String) As AllJobsReply
        Dim dtJobs As DataTable
        Dim nodJobs As XmlNode
        ' The node returned by GetTopNode is the context for every relative path below, so the
        ' literal "Jobs" in the path must match the wrapper element name the builder writes.
        Dim nodTop As XmlNode = GetTopNode(strMsg)

        dtJobs = New DataTable
        Dim xmlDoc As New XmlDocument
        ' The path expects the table XML under Jobs with a root named TalroTix. If that node is
        ' absent, ImportNode receives Nothing and throws.
        nodJobs = xmlDoc.ImportNode(nodTop.SelectSingleNode("Jobs/TalroTix"), True)
        ' An XmlDocument accepts a single root element, so the imported table root becomes the
        ' whole of xmlDoc before Save.
        xmlDoc.AppendChild(nodJobs)

        Dim stcReply As AllJobsReply
        Dim strTempFile As String = Path.GetTempFileName()
        xmlDoc.Save(strTempFile)
        ' If the message has no FunID child, SelectSingleNode returns Nothing and reading
        ' InnerText throws NullReferenceException.
        stcReply.strFunID = nodTop.SelectSingleNode(m_strNOD_FUN_ID).InnerText
        If File.Exists(strTempFile) Then File.Delete(strTempFile)
        Return stcReply
    End Function


    ''' <summary>
    ''' Builds the request that asks for one job's details. The two pairs are handed to CreateXML
    ''' together with a message type code. The job ID travels as text, e.g. 42 becomes "42", which
    ''' GetJobInfoRequest turns back into an Integer.
    ''' </summary>
    Friend Shared Function CreateJobInfoRequest(ByVal strFunID As String, ByVal intJobID As Integer) As String
        Dim colNodes As NodeNameAndValueCollection
        Dim xmlDoc As New XmlDocument

        colNodes = New NodeNameAndValueCollection
        ' FunID is added first and JobID second, so they sit at indexes 0 and 1 of the collection.
        colNodes.Add(m_strNOD_FUN_ID, strFunID)
        colNodes.Add(m_strNOD_JOBID, intJobID.ToString())

        Dim strXML As String = CreateXML(EventTypes.AllJobsRequest, colNodes)
        Return strXML
    End Function


    ''' <summary>
    ''' Reverses CreateJobInfoRequest by reading both fields by their element names from the top
    ''' node. A missing element makes InnerText throw NullReferenceException. JobID text that is not
    ''' a number makes CInt throw InvalidCastException. A malformed request therefore fails here
    ''' instead of yielding default values.
    ''' </summary>
    Friend Shared Function GetJobInfoRequest(ByVal strMsg As String) As JobInfoRequest
        Dim nodTop As XmlNode = GetTopNode(strMsg)
        Dim stcRequest As JobInfoRequest

        stcRequest.strFunID = nodTop.SelectSingleNode(m_strNOD_FUN_ID).InnerText
        stcRequest.intJobID = CInt(nodTop.SelectSingleNode(m_strNOD_JOBID).InnerText)
        Return stcRequest
    End Function


    ''' <summary>
    ''' Builds the reply with one job's details and its file list. After the FunID element, the
    ''' first Job row is copied under the top element. Every row of the files table is copied under
    ''' a new JobFiles element: three file rows yield JobFiles with three Files children, and no
    ''' rows yield an empty JobFiles. Each table passes through its own temporary file, which the
    ''' Finally block removes.
    ''' </summary>
    Friend Shared Function CreateJobInfoReply(ByVal strFunID As String, ByVal dtJobInfo As DataTable, ByVal dtJobFilesInfo As DataTable) As String
        Dim xmlAttr As XmlAttribute
        Dim nodlstFiles As XmlNodeList
        Dim nodFunID, nodJob, nodJobFiles, nodTop As XmlNode
        Dim xmlTemp As XmlDocument
        Dim xmlDoc As New XmlDocument

        ' As in CreateAllJobsReply, the top element stays detached from xmlDoc, and CStr writes
        ' the type code as decimal text.
        nodTop = xmlDoc.CreateElement(m_strNOD_UP)
        xmlAttr = xmlDoc.CreateAttribute("T")
        xmlAttr.Value = CStr(EventTypes.AllJobsReply)
        nodTop.Attributes.Append(xmlAttr)

        ' FunID is appended first, so in the output it comes before Job and JobFiles.
        nodFunID = xmlDoc.CreateElement(m_strNOD_FUN_ID)
        nodFunID.InnerText = strFunID
        nodTop.AppendChild(nodFunID)

        Dim strFilesTempFile As String
        ' Each table gets its own file because WriteXml overwrites its target. Both writes happen
        ' before either load, so sharing one path would lose the job table before it is read.
        Dim strJobTempFile As String = Path.GetTempFileName()
        strFilesTempFile = Path.GetTempFileName()
        Try

        ' WriteXml names each row element after TableName. The XPaths TalroTix/Job and
        ' TalroTix/Files below depend on these two names. The caller's DataTable objects keep the
        ' new names after this call returns.
        dtJobInfo.TableName = "Job"
        dtJobFilesInfo.TableName = "Files"
        dtJobInfo.WriteXml(strJobTempFile)
        dtJobFilesInfo.WriteXml(strFilesTempFile)

        xmlTemp = New XmlDocument
        xmlTemp.Load(strJobTempFile)
        ' SelectSingleNode returns only the first matching row, so if the job table holds several
        ' rows only the first reaches the reply.
        nodJob = xmlDoc.ImportNode(xmlTemp.SelectSingleNode("TalroTix/Job"), True)
        nodTop.AppendChild(nodJob)

        ' Reloading xmlTemp discards its previous content. The Job node is unaffected because
        ' ImportNode already made a copy owned by xmlDoc.
        xmlTemp.Load(strFilesTempFile)
        ' SelectNodes returns every row element named Files directly under the TalroTix root,
        ' possibly none.
        nodlstFiles = xmlTemp.SelectNodes("TalroTix/Files")
        ' JobFiles is created even when there are no file rows, so the reader always finds the
        ' element.
        nodJobFiles = xmlDoc.CreateElement("JobFiles")

        Dim strXML As String
        Dim nodImported, nodFile As XmlNode
        ' Each row is deep-imported and appended in document order, so the file order in the reply
        ' follows the row order written by WriteXml.
        For Each nodFile In nodlstFiles
            nodImported = xmlDoc.ImportNode(nodFile, True)
            nodJobFiles.AppendChild(nodImported)
        Next

        nodTop.AppendChild(nodJobFiles)

        ' The Return value is computed before the Finally block runs, so deleting the temporary
        ' files cannot affect the string handed back.
        strXML = nodTop.OuterXml
        Return strXML
        Finally
        ' The two temp files are removed here, also when WriteXml, Load or ImportNode throws.
        If File.Exists(strJobTempFile) Then File.Delete(strJobTempFile)
        If File.Exists(strFilesTempFile) Then File.Delete(strFilesTempFile)
        End Try
    End Function


    ''' <summary>
    ''' Parses a reply in the shape CreateJobInfoReply builds. The Job and JobFiles subtrees are
    ''' each passed to SaveXMLtoTempFile, which returns a file path. Both files are deleted before
    ''' returning, and only the FunID text is carried back in the structure.
    ''' </summary>
    Friend Shared Function GetJobInfoReply(ByVal strMsg As String) As JobInfoReply
        Dim dtJob As DataTable
        Dim nodTop As XmlNode = GetTopNode(strMsg)

        dtJob = New DataTable
        Dim stcReply As JobInfoReply
        Dim strFilesTempFile As String
        ' The paths are relative to the top node, so Job and JobFiles must be its direct children,
        ' which is where CreateJobInfoReply places them.
        Dim strJobTempFile As String = SaveXMLtoTempFile(nodTop.SelectSingleNode("Job"))
        strFilesTempFile = SaveXMLtoTempFile(nodTop.SelectSingleNode("JobFiles"))

        ' FunID is read after both saves, and a missing FunID element throws
        ' NullReferenceException at this point.
        stcReply.strFunID = nodTop.SelectSingleNode(m_strNOD_FUN_ID).InnerText

        If File.Exists(strJobTempFile) Then File.Delete(strJobTempFile)
        If File.Exists(strFilesTempFile) Then File.Delete(strFilesTempFile)
        Return stcReply
    End Function

#End Region

#Region "Private Classes"

    ''''----------------------------------------------------------------------------------------------------
    '''' <summary>
    '''' Used for creating XML serializable collection of nodes.
    '''' The class provides several methods for adding and
    '''' retrieving or deleting nodes from the collection by Add, Item and Remove methods respectively.
    '''' </summary>
    ''''----------------------------------------------------------------------------------------------------
    Private Class NodeNameAndValueCollection
        Inherits CollectionBase


        ''' <summary>
        ''' The collection holds name/value pairs for CreateXML on top of CollectionBase, whose List
        ''' view stores them as boxed NodeNameAndValue structures. Clearing in the constructor
        ''' leaves the new collection empty before the first Add.
        ''' </summary>
        Friend Sub New()
            MyBase.New()
            List.Clear()
        End Sub


        ''' <summary>
        ''' List.Add returns the zero-based index at which the pair was stored: 0 for the first
        ''' pair, 1 for the second. The structure is boxed on the way in, so later changes to the
        ''' caller's variable do not alter the stored pair.
        ''' </summary>
        Friend Function Add(ByVal stcNodeNameAndValue As NodeNameAndValue) As Integer
            Return List.Add(stcNodeNameAndValue)
        End Function


        ''' <summary>
        ''' Overload that fills a fresh NodeNameAndValue from the two strings and stores it exactly
        ''' like the structure overload, returning the same index.
        ''' </summary>
        Friend Function Add(ByVal strNodeName As String, ByVal strNodeValue As String) As Integer

            Dim stcNodeNameAndValue As NodeNameAndValue

            stcNodeNameAndValue.strNodeName = strNodeName
            stcNodeNameAndValue.strNodeValue = strNodeValue

            Return List.Add(stcNodeNameAndValue)

        End Function


        ''' <summary>
        ''' Returns the pair at a zero-based index. Index -1 and any index the list rejects both
        ''' return a structure whose two fields are Nothing. With two pairs stored, Item(5) yields
        ''' such an empty pair instead of throwing. Callers cannot tell that result from a stored
        ''' pair whose fields are Nothing.
        ''' </summary>
        Friend Default ReadOnly Property Item(ByVal intIndex As Integer) As NodeNameAndValue

            Get
                Dim stcNodeNameAndValue As NodeNameAndValue

                Try
                    If intIndex = -1 Then Return stcNodeNameAndValue
                    Dim Obj As NodeNameAndValue
                    ' CType unboxes a copy, so changing the returned pair leaves the stored one
                    ' unchanged.
                    Obj = CType(List(intIndex), NodeNameAndValue)
                    Return Obj

                Catch ex As Exception
                    Return stcNodeNameAndValue
                End Try
            End Get

        End Property


        ''' <summary>
        ''' Removes the pair at a zero-based index and shifts later pairs down by one. It returns
        ''' True when a removal happens and also for -1, which removes nothing. It returns False
        ''' when the index is rejected, e.g. Remove(3) on a two-pair list.
        ''' </summary>
        Friend Function Remove(ByVal intIndex As Integer) As Boolean

            Try
                If intIndex <> -1 Then List.RemoveAt(intIndex)
                Return True
            Catch ex As Exception
                Return False
            End Try

        End Function
    End Class

#End Region

#Region "Friend Structures"

    ''----------------------------------------------------------------------------------------------------
    '_
    ' File System List
    ''----------------------------------------------------------------------------------------------------
    '_
    Friend Structure DriveInfo
        Friend strPath As String
        ''' <summary>
        ''' lngSize is a Long, so values above 2,147,483,647 fit. Copying this structure copies all
        ''' five fields.
        ''' </summary>
        Friend lngSize As Long
        Friend intDriveType As Integer
        Friend blnIsReady As Boolean
        Friend strFormat As String
    End Structure


    ''----------------------------------------------------------------------------------------------------
    '_
    ' File System List
    ''----------------------------------------------------------------------------------------------------
    '_
    Friend Structure FolderAndFileInfo
        Friend blnIsFile As Boolean
        Friend strPath As String
        Friend blnIsHidden As Boolean
        Friend blnIsSystem As Boolean
        ''' <summary>
        ''' A default-initialized entry has all flags False, strPath Nothing and dteLastWrite equal
        ''' to Date.MinValue.
        ''' </summary>
        Friend dteLastWrite As Date
    End Structure

    ''' <summary>
    ''' The values start at 1, so an enum field of this type left at its default holds 0, which
    ''' names no member.
    ''' </summary>
    Friend Enum OutputFileTypes
        SameAsOriginal = 1
        Zip = 2
    End Enum

    ''' <summary>
    ''' The values start at 0, so a default-initialized field of this type reads as Backup.
    ''' </summary>
    Friend Enum RestoreTypes

        Backup = 0
        Transfer = 1

    End Enum

    ''' <summary>
    ''' Starts at 1 like OutputFileTypes, so an unset field holds 0 and matches neither Original nor
    ''' Alternate.
    ''' </summary>
    Friend Enum RestoreLocationOptions
        Original = 1
        Alternate = 2
    End Enum

    ''' <summary>
    ''' An unset field holds 0, outside the 1 to 3 range of the named members.
    ''' </summary>
    Friend Enum RestoreFileOptions
        RestoreAll = 1
        RestoreDoNotOverwrite = 2
        RestoreOnlyIfNewerThanSource = 3
    End Enum

    ''' <summary>
    ''' An unset field holds 0, which is none of ShutDown, Restart or RestartClientOnly.
    ''' </summary>
    Friend Enum IONrestartOptions
        ShutDown = 1
        Restart = 2
        RestartClientOnly = 3
    End Enum

    ''' <summary>
    ''' The values are not contiguous: 1 and 4 are unused. Code iterating or indexing by these
    ''' values cannot assume consecutive numbers. Off at 0 is what an unset field holds.
    ''' </summary>
    Friend Enum EmailJobNotificationTypes
        Off = 0
        AnyJob = 2
        MonitoredJob = 3
        NonMonitoredJob = 5

        AnyJobOnlyErrors = 6
        MonitoredJobOnlyErrors = 7
        NonMonitoredJobOnlyErrors = 8
    End Enum

    ''' <summary>
    ''' Disabled is 0, so a default-initialized field of this type reads as Disabled. The other
    ''' members sit at 9 to 11.
    ''' </summary>
    Friend Enum AutoNotificationTypes
        Disabled = 0
        Inactivity = 9
        Daily = 10
        DailyAndInactivity = 11
    End Enum

    ''' <summary>
    ''' Off is 0 and is the default; 1 names no member.
    ''' </summary>
    Friend Enum PhoneJobNotificationTypes
        Off = 0
        AnyError = 2
        OnlyStopErrors = 3
    End Enum

    ''' <summary>
    ''' DoNotNotify is 0, so a PhoneContactInfo whose Type was never set reads as DoNotNotify.
    ''' </summary>
    Friend Enum PhoneTypes
        DoNotNotify = 0
        Work = 1
        Mobile = 2
        Home = 3
    End Enum

    ''' <summary>
    ''' Starts at 1, so a default PreferredTime field holds 0, which names no member.
    ''' </summary>
    Friend Enum PreferredTimeNotificationOptions
        NineAMto12PM = 1
        NoonTo3pm = 2
        ThreePMto6pm = 3
    End Enum


#End Region

#Region "Structures"

    ''' <summary>
    ''' Each value is a message type code, and the builders above write it into the T attribute as
    ''' decimal text, so renumbering a member changes what goes on the wire. Every member has an
    ''' explicit value, so declaration order has no effect. Some members are declared out of numeric
    ''' order: 21 and 22 follow 23 and 24, and the 594 to 599 block comes after 971.
    ''' </summary>
    Friend Enum EventTypes
        Message = 0

        ''----------------------------------------------------------------------------------------------------
        '_
        ' Registration concerns
        ''----------------------------------------------------------------------------------------------------
        '_
        RegistrationRequest = 1
        RegistrationReply = 2

        ''----------------------------------------------------------------------------------------------------
        '_
        ' Remote stations request and reply
        ''----------------------------------------------------------------------------------------------------
        '_
        RemoteStationsRequest = 3
        RemoteStationsReply = 4

        ''----------------------------------------------------------------------------------------------------
        '_
        ' Server authentication request & reply events
        ''----------------------------------------------------------------------------------------------------
        '_
        ServerAuthenticationRequest = 5
        ServerAuthenticationReply = 6

        LicenseInfoRequest = 7
        LicenseInfoReply = 8

        ApplyLicenseRequest = 9
        ApplyLicenseReply = 10

        FullInfoUpdateRequest = 11
        FullInfoUpdateReply = 12

        SpeedUpdateRequest = 13
        SpeedUpdateReply = 14

        ListenerTestRequest = 15
        ListenerTestReply = 16

        DriveInfoUpdate = 17

        VersionUpdateRequest = 19
        VersionUpdateReply = 20

        VersionAvailableRequest = 23
        VersionAvailableReply = 24
        TestMessageRequest = 21
        TestMessageReply = 22
        VersionDownloadedRequest = 25
        VersionDownloadedReply = 26

        VersionUpdateRequest2 = 27

        UpdateFileChunk = 28

        UpdateDownloadProgress = 29

        StationIPupdateConfirmation = 34

        StationIPupdateNotification = 35

        AllocatedSpaceUpdateNotification = 36

        StationInfoUpdateNotification = 37
        StationSettingsUpdateNotification = 38

        StationEmailNotficationUpdateNotification = 39
        TestEmailNotficationRequest = 40

        ''----------------------------------------------------------------------------------------------------
        '_
        ' Enterprise Request
        ''----------------------------------------------------------------------------------------------------
        '_
        ValidateFunIDRequest = 42
        ValidateFunIDReply = 43


        ''----------------------------------------------------------------------------------------------------
        '_
        ' Notification of phone notification settings
        ''----------------------------------------------------------------------------------------------------
        '_
        PhoneNotficationUpdateNotification = 44


        ''----------------------------------------------------------------------------------------------------
        '_
        ' Specifies if IO was closed by the user or Operating System
        ''----------------------------------------------------------------------------------------------------
        '_
        IONClosedByUser = MessageTranslator.IOClosedByReasons.User
        ''' <summary>
        ''' The IONClosed members take their values from IOClosedByReasons, 50 through 55. Those
        ''' numbers are occupied in this enum, and a new member given one of them would duplicate an
        ''' existing value.
        ''' </summary>
        IONClosedByWindowsShutDown = MessageTranslator.IOClosedByReasons.WindowsShutDown
        IONClosedByTaskManager = MessageTranslator.IOClosedByReasons.TaskManager
        IONClosedByApplicationExitCall = MessageTranslator.IOClosedByReasons.ApplicationExitCall
        IONClosedForUpdate = MessageTranslator.IOClosedByReasons.Update
        IONClosedByUnknown = MessageTranslator.IOClosedByReasons.Unknown
        ''' <summary>
        ''' Numbering resumes at 56, right after the IOClosedByReasons range, and jumps to 77 for
        ''' the last two requests.
        ''' </summary>
        IONSuspendRequest = 56
        IONHibernateRequest = 57
        IONClientRestartRequest = 58
        IONRestartRequest = 77
        IONDownloadUpdateRequest = 78
        
        ''----------------------------------------------------------------------------------------------------
        '_
        ' Backup process and related
        ''----------------------------------------------------------------------------------------------------
        '_
        BackupInitiatedNotification = 100
        ''' <summary>
        ''' Here the reply code is the notification code plus one: 100 to 101, 102 to 103, 106 to
        ''' 107.
        ''' </summary>
        BackupInitiatedReply = 101
        BackupCompletedNotification = 102
        ''' <summary>
        ''' The second-form notifications are the first form plus 10: 102 to 112, 106 to 116, 108 to
        ''' 118.
        ''' </summary>
        BackupCompletedNotification2 = 112
        BackupCompletedReply = 103
        BackupProcessErrorNotification = 104

        BackupStoppedByUserNotification = 106
        BackupStoppedByUserNotification2 = 116
        BackupStoppedByUserReply = 107

        BackupStoppedByErrorNotification = 108
        BackupStoppedByErrorNotification2 = 118

        
        ''----------------------------------------------------------------------------------------------------
        '_
        ' Transfer receive process and related (sender)
        ''----------------------------------------------------------------------------------------------------
        '_
        TransferReceiveInitiatedAccepted = 200 ' obsoleeted
        TransferReceiveInitiatedDenied = 201 ' obsoleted
        TransferReceiveCompletedNotification = 202
        ''' <summary>
        ''' In this block the second forms are the first form plus 30: 202 to 232, 208 to 238, 212
        ''' to 242, 214 to 244.
        ''' </summary>
        TransferReceiveCompletedNotification2 = 232

        TransferSendInitiatedNotification = 206  ' obsoleted
        TransferSendCompleteNotification = 208 ' obsoleted
        TransferSendCompleteNotification2 = 238

        TransferSendProcessErrorNotification = 210 ' obsolete/not used
        TransferReceiveProcessErrorNotification = 211

        TransferStoppedByUserNotification = 212 ' obsolete/not used
        TransferStoppedByUserNotification2 = 242

        TransferStoppedByErrorNotification = 214 ' obsolete/not used
        TransferStoppedByErrorNotification2 = 244

        ''' <summary>
        ''' Request and reply differ by one here too, 216 and 217. 219 is not assigned.
        ''' </summary>
        TransferInitiationRequest = 216
        TransferInitiationReply = 217
        TransferCompletion = 218
        TransferFile = 220
        TransferFileChunk = 221
        TransferFileFailed = 222

        ''----------------------------------------------------------------------------------------------------
        '_
        ' For Restores 250 - 273
        ''----------------------------------------------------------------------------------------------------
        '_
        BackupRestoreInitiated = 250
        BackupRestoreCompleted = 251
        BackupRestoreStoppedByError = 252
        BackupRestoreStoppedByUser = 253

        TransferRestoreInitiated = 260
        TransferRestoreCompleted = 261
        TransferRestoreStoppedByError = 262
        TransferRestoreStoppedByUser = 263

        RemoteRestoreInitiated = 270 ' Obsoleted. function completed in events 509-511
        RemoteRestoreCompleted = 271
        RemoteRestoreStoppedByError = 272
        RemoteRestoreStoppedByUser = 273

        ''----------------------------------------------------------------------------------------------------
        '_
        ' For Extended Descriptors 300 - 348
        ''----------------------------------------------------------------------------------------------------
        '_
        AllJobsRequest = 300
        ''' <summary>
        ''' AllJobsReply, 301, is the code both reply builders above write into T. AllJobsRequest,
        ''' 300, is the code CreateJobInfoRequest passes to CreateXML.
        ''' </summary>
        AllJobsReply = 301
        JobInfoRequest = 302
        JobInfoReply = 303
        JobOperationsRequest = 304
        JobOperationsReply = 305
        ExcludedFilesRequest = 306
        ExcludedFilesReply = 307

        ''----------------------------------------------------------------------------------------------------
        '_
        ' For Extended Descriptors related to CEFlash - 320 - 324
        ''----------------------------------------------------------------------------------------------------
        '_
        StationDBRequest = 320
        StationDBReply = 321

        ''----------------------------------------------------------------------------------------------------
        '_
        ' Event Log Transfer Notification
        ''----------------------------------------------------------------------------------------------------
        '_
        EventLogTransfer = 330

        ''----------------------------------------------------------------------------------------------------
        '_
        ' Misc
        ''----------------------------------------------------------------------------------------------------
        '_
        TransmissionConfirmation = 400
        SuggestionNotification = 600

        ''----------------------------------------------------------------------------------------------------
        '_
        ' For ION newarch
        ''----------------------------------------------------------------------------------------------------
        '_
        rcReceiveInitiated = 650
        rcReceiveStopped = 651
        rcReceivedFileChunk = 652
        rcReceivedFile = 653

        ''' <summary>
        ''' The jb block runs from 700 to 787 with gaps, e.g. 708 and 711 to 724 are unassigned.
        ''' </summary>
        jbStateChangedNotification = 700
        jbStartedNotification = 701
        jbStoppedByErrorNotification = 702
        jbStoppedByUserNotification = 703
        jbCompletedNotification = 704
        jbInitialDataPostedNotification = 705
        jbFilePreProcessNotification = 706
        jbFileProcessedNotification = 707
        jbFileRetrievedForProcessingNotification = 709
        jbFileCopyProgressNotification = 710
        jbSQLBackupStartNotification = 725
        jbSQLBackupCompleteNotification = 726
        jbSQLBackupProgressNotification = 727
        jbSQLBackupErrorNotification = 728
        jbSQLBackupAbortedNotification = 729
        jbExchangeBackupStartNotification = 740
        jbExchangeBackupErrorNotification = 741
        jbExchangeBackupCompleteNotification = 742
        jbFileByteCompareStartNotification = 760
        jbFileByteCompareCompleteNotification = 761
        jbFileByteCompareProgressNotification = 762
        jbFileVerifyStart = 770
        jbFileVerifySuccess = 771
        jbFileVerifyFailure = 772
        jbCurrentDisplayNotification = 775 ' Only the last one is displayed
        jbAllJobStatsRequest = 777
        jbAllJobStatsReply = 778
        jbStopRequest = 785
        jbPauseRequest = 786
        jbResumeRequest = 787

        ''----------------------------------------------------------------------------------------------------
        '_
        ' External Client Operations
        ''----------------------------------------------------------------------------------------------------
        '_
        xoPathExistsRequest = 800
        ''' <summary>
        ''' xoPathExistsRequest to xoGetFileSizeReply pair each request with the next odd number,
        ''' 800 with 801 up to 808 with 809.
        ''' </summary>
        xoPathExistsReply = 801
        xoDrivesRequest = 802
        xoDrivesReply = 803
        xoGetSubFolderAndFilesRequest = 804
        xoGetSubFolderAndFilesReply = 805
        xoGetFolderSizeRequest = 806
        xoGetFolderSizeReply = 807
        xoGetFileSizeRequest = 808
        xoGetFileSizeReply = 809

        xoEngineStopRequest = 825
        xoEngineStopReply = 826
        xoRemoteAccessAuthorizationRequest = 827
        xoRemoteAccessAuthorizationReply = 828
        xoDeleteJobOperationsRequest = 829
        xoDeleteJobOperationsReply = 830
        xoDeleteReceiveOperationsRequest = 831
        xoDeleteReceiveOperationsReply = 832
        xoTransferOperationFolderRequest = 833
        xoTransferOperationFolderReply = 834
        xoSQLAvailableInstancesRequest = 835
        xoSQLAvailableInstancesReply = 836
        xoSQLDatabasesRequest = 837
        xoSQLDatabasesReply = 838
        xoOutlookStorePathsRequest = 839
        xoOutlookStorePathsReply = 840

        xoExchangeStorageGroupsRequest = 841
        xoExchangeStorageGroupsReply = 842

        xoSQLokRequest = 843
        xoSQLokReply = 844

        xoConnectedStationsRequest = 845
        xoConnectedStationsReply = 846

        xoTakeControlRequest = 847
        xoTakeControlReply = 848

        xoIncomingTransferStatsRequest = 855
        xoIncomingTransferStatsReply = 856

        ''----------------------------------------------------------------------------------------------------
        '_
        ' Registry
        ''----------------------------------------------------------------------------------------------------
        '_
        rgRegistryUpdateRequest = 850
        rgRegistryValueRequest = 851
        rgRegistryActionReply = 852

        ''' <summary>
        ''' The db requests sit at 955 to 959, and each reply is exactly ten higher, 965 to 969.
        ''' </summary>
        dbNonQueryRequest = 955
        dbQueryRequest = 956
        dbScalarRequest = 957
        dbUpdateRequest = 958
        dbDeleteRequest = 959
        dbNonQueryReply = 965
        dbQueryReply = 966
        dbScalarReply = 967
        dbUpdateReply = 968
        dbDeleteReply = 969

        dbUpdateGlobalSettingsRequest = 970
        dbUpdateGlobalSettingsReply = 971
        
        ''----------------------------------------------------------------------------------------------------
        '_
        ' for Single file restores (for forced or request restores)
        ''----------------------------------------------------------------------------------------------------
        '_
        rsStopRequest = 596
        ''' <summary>
        ''' This block is declared out of numeric order, with 595 and 594 after 598. Only the
        ''' numeric values matter.
        ''' </summary>
        rsInitiateRestoreOfBackupRequest = 597
        rsInitiateRestoreOfTransferRequest = 598
        rsInitiateRestoreOfSingleFileRequest = 595
        rsInitiateRestoreOfSingleFileReply = 594
        rsInitiateRestoreReply = 599

        ''----------------------------------------------------------------------------------------------------
        '_
        ' Remote Restore - Initiation and related
        ''----------------------------------------------------------------------------------------------------
        '_
        rsRemoteRestoreInitiationRequest = 500
        ''' <summary>
        ''' Remote restore codes run from 500 to 511 but skip 503, 505 and 507.
        ''' </summary>
        rsRemoteRestoreInitiationReply = 501
        rsRemoteRestoreFileChunkReceived = 502
        rsRemoteRestoreCompletion = 504
        rsRemoteRestoreStoppedByUser = 506
        rsRemoteRestoreStoppedByError = 508
        rsRemoteRestoreFileRequest = 509
        rsRemoteRestoreFileReply = 510
        rsRemoteRestoreFileChunkReceived2 = 511

        ''----------------------------------------------------------------------------------------------------
        '_
        ' Restore Service Events 525 - 549
        ''----------------------------------------------------------------------------------------------------
        '_
        rsStateChangedNotification = 525
        ''' <summary>
        ''' Restore service events 525 to 534 mirror the order of the jb notifications 700 to 710,
        ''' from state change to copy progress.
        ''' </summary>
        rsStartedNotification = 526
        rsStoppedByErrorNotification = 527
        rsStoppedByUserNotification = 528
        rsCompletedNotification = 529
        rsInitialDataPostedNotification = 530
        rsFilePreProcessNotification = 531
        rsFileProcessedNotification = 532
        rsFileRetrievedForProcessingNotification = 533
        rsFileCopyProgressNotification = 534


        ''----------------------------------------------------------------------------------------------------
        '_
        ' For Single file restores (for forced or request restores) - related (Obsoleted)
        ''----------------------------------------------------------------------------------------------------
        '_
        rsSingleFileRestoreStarted = 535
        rsSingleFileRestoreCompleted = 536
        rsSingleFileRestoreStoppedByError = 537
        rsSingleFileRestoreStoppedByUser = 538
        rsSingleFileRestoreProgress = 539


        ''----------------------------------------------------------------------------------------------------
        '_
        ' State codes common to all
        ''----------------------------------------------------------------------------------------------------
        '_
        ErrorMessage = 98
        ''' <summary>
        ''' ErrorMessage and Invalid use 98 and 99, which no other member of this enum shares.
        ''' </summary>
        Invalid = 99

    End Enum




    Friend Enum IOClosedByReasons

        ''----------------------------------------------------------------------------------------------------
        '_
        ' Specifies if IO closed by the user or Operating System
        ' Modifications of these two values constitute a serious 
        ' compatibility break.
        ' While adding entry is allawed by breaks compatibility in
        ' some conditions and would require modification of MessageTranslator's
        ' SendMessage(...) method.
        ''----------------------------------------------------------------------------------------------------
        '_
        WindowsShutDown = 51
        '<- do not touch -> See comments above 
        User = 50
        '<- do not touch -> See comments above 
        ApplicationExitCall = 53
        ''' <summary>
        ''' TaskManager, Unknown and Update are declared out of numeric order. Only their values,
        ''' 52, 55 and 54, count. The IONClosed members of EventTypes copy these numbers, so
        ''' changing one here also changes that message code.
        ''' </summary>
        TaskManager = 52
        Unknown = 55
        Update = 54
        '<- do not touch -> This line  needs to be updated if changize to some entires are made

        ''----------------------------------------------------------------------------------------------------
        '_
        ' is used in sever error notification as a replacemnt for type.
        ''----------------------------------------------------------------------------------------------------
        '_
        Server = 20
    End Enum

#Region "AllJobsReply"

    Friend Structure AllJobsReply
        ''' <summary>
        ''' Carries only the FunID that GetAllJobsReply reads; the job table itself is not part of
        ''' the structure.
        ''' </summary>
        Friend strFunID As String
    End Structure

#End Region 'end of AllJobsReply

#Region "AllJobsRequest"

    Friend Structure AllJobsRequest
        Friend strFunID As String
    End Structure

#End Region 'end of AllJobsRequest

#Region "ApplyLicenseReply"

    Friend Structure ApplyLicenseReply
        Friend blnSuccess As Boolean
        Friend strMessage As String
    End Structure

#End Region 'end of ApplyLicenseReply

#Region "ApplyLicenseRequest"

    Friend Structure ApplyLicenseRequest
        ''' <summary>
        ''' Both IDs are plain Integers that default to 0 when unset.
        ''' </summary>
        Friend intStationID As Integer
        Friend intLicenseID As Integer
    End Structure

#End Region 'end of ApplyLicenseRequest


#Region "AllocatedSpaceNotification"

    Friend Structure AllocatedSpaceNotification
        Friend intAllocatedMegabytes As Integer
        Friend intFreeMegabytes As Integer
    End Structure


#End Region 'end of AllocatedSpaceNotification

#Region "BackupCompletedNotification"

    Friend Structure BackupCompletedNotification
        Friend intJobID As Integer
        Friend intOperationID As Integer
        Friend dteEndTime As DateTime
        Friend strJobName As String
        Friend strSettingsIndexXML As String
        Friend strFileIndexXML As String
        Friend blnMonitored As Boolean
    End Structure

    Friend Structure BackupCompletedNotification2
        ''' <summary>
        ''' BackupCompletedNotification2 and BackupStoppedByErrorNotification2 declare the same
        ''' fields in the same order, and the latter adds ErrorMessage and FullError at the end.
        ''' Keeping the two lists in step keeps their shared part identical.
        ''' </summary>
        Friend BackupRecordID As Integer
        Friend JobID As Integer
        Friend StartTime As DateTime
        Friend EndTime As DateTime
        Friend JobName As String
        Friend Status As Integer
        Friend StartedBy As String
        Friend Destination As String
        Friend Message As String
        Friend TotalFiles As Integer
        Friend TotalBytes As Long
        Friend JobType As Integer
        Friend BackupType As Integer
        Friend FilesProcessed As Integer
        Friend FilesSkipped As Integer
        Friend Errors As Integer
        Friend BytesProcessed As Long
        Friend BytesCompressed As Long
        Friend ParentJobID As Integer
        Friend ParentJobName As String
        Friend ParentBackupPath As String
        Friend VerifiedFiles As Integer
        Friend VerificationFailures As Integer
        Friend VerifiedBytes As Long
        Friend ExchangeProcessed As Integer
        Friend SQLProcessed As Integer
        Friend DestinationStationID As Integer

        ''' <summary>
        ''' These three fields are enum-typed and hold 0 when left unset; for OutputFileTypes that
        ''' value names no member.
        ''' </summary>
        Friend Encryption As Encryption
        Friend Compression As CompressionLevel
        Friend OutputType As OutputFileTypes


        Friend Monitored As Boolean
    End Structure

    Friend Structure BackupStoppedByErrorNotification2
        ''' <summary>
        ''' Field for field the same as BackupCompletedNotification2 up to Monitored.
        ''' </summary>
        Friend BackupRecordID As Integer
        Friend JobID As Integer
        Friend StartTime As DateTime
        Friend EndTime As DateTime
        Friend JobName As String
        Friend Status As Integer
        Friend StartedBy As String
        Friend Destination As String
        Friend Message As String
        Friend TotalFiles As Integer
        Friend TotalBytes As Long
        Friend JobType As Integer
        Friend BackupType As Integer
        Friend FilesProcessed As Integer
        Friend FilesSkipped As Integer
        Friend Errors As Integer
        Friend BytesProcessed As Long
        Friend BytesCompressed As Long

        Friend ParentJobID As Integer
        Friend ParentJobName As String
        Friend ParentBackupPath As String

        Friend VerifiedFiles As Integer
        Friend VerificationFailures As Integer
        Friend VerifiedBytes As Long

        Friend ExchangeProcessed As Integer
        Friend SQLProcessed As Integer
        Friend DestinationStationID As Integer

        Friend Encryption As Encryption
        Friend Compression As CompressionLevel
        Friend OutputType As OutputFileTypes

        Friend Monitored As Boolean

        ''' <summary>
        ''' These two strings are the only fields not shared with BackupCompletedNotification2.
        ''' </summary>
        Friend ErrorMessage As String
        Friend FullError As String
    End Structure


#End Region 'end of BackupCompletedNotification

#Region "BackupInitiatedNotification"

    Friend Structure BackupInitiatedNotification
        Friend intJobID As Integer
        Friend intOperationID As Integer
        Friend dteStartTime As DateTime
        Friend strJobName As String
    End Structure

#End Region 'end of BackupStartedNotification

#Region "BackupProcessErrorNotification"

    Friend Structure BackupProcessErrorNotification
        Friend intJobID As Integer
        Friend intOperationID As Integer
        Friend dteTime As DateTime
        Friend blnMonitored As Boolean
        Friend strError As String
        Friend strFileName As String
        Friend strJobName As String
    End Structure

#End Region 'end of BackupProcessErrorNotification


#Region "BackupRestoreInitiatedNotification"

    Friend Structure BackupRestoreInitiatedNotification
        Friend intJobID As Integer
        Friend intRestoreID As Integer
        Friend dteStartTime As DateTime
        Friend strJobName As String
        Friend intFileCount As Integer
        Friend lngFileSize As Long
    End Structure

#End Region 'Restore of Backup started

#Region "BackupRestoreCompletedNotification"

    Friend Structure BackupRestoreCompletedNotification
        Friend intJobID As Integer
        Friend intRestoreID As Integer
        Friend dteEndTime As DateTime
        Friend strJobName As String
    End Structure

#End Region 'Restore of backup completed

#Region "BackupStoppedByErrorNotification"

    Friend Structure BackupStoppedByErrorNotification
        Friend intJobID As Integer
        Friend strJobName As String
        Friend intOperationID As Integer
        Friend dteTime As DateTime
        Friend strError As String
        Friend blnMonitored As Boolean
        Friend strSettingsIndexXML As String
        Friend strFileIndexXML As String
    End Structure

#End Region 'end of BackupStoppedByErrorNotification

#Region "BackupRestoreStoppedByErrorNotification"

    Friend Structure BackupRestoreStoppedByErrorNotification
        Friend intJobID As Integer
        Friend intRestoreID As Integer
        Friend dteEndTime As DateTime
        Friend strJobName As String
        Friend strError As String
    End Structure

#End Region 'end of BackupRestoreStoppedByErrorNotification

#Region "BackupStoppedByUserNotification"

    Friend Structure BackupStoppedByUserNotification
        Friend intJobID As Integer
        Friend intOperationID As Integer
        Friend dteEndTime As DateTime
        Friend strJobName As String
        Friend blnMonitored As Boolean
    End Structure

#End Region 'end of BackupStoppedByUserNotification

#Region "DriveInfo"

    Friend Structure DriveInfoUpdate
        Friend strFunID As String
        ''' <summary>
        ''' stcDriveInfo is an array, so copying a DriveInfoUpdate copies the array reference, and
        ''' both copies see the same elements.
        ''' </summary>
        Friend stcDriveInfo() As LocalComputer.LogicalDriveInfo
    End Structure

#End Region 'end of DriveInfo

#Region "EmailAddressInfo"

    Friend Structure EmailAddressInfo
        Friend Name As String
        Friend Email As String
    End Structure

#End Region 'EmailAddressInfo

#Region "EmailAutoNotificationType"

#End Region 'EmailAutoNotificationType

#Region "EngineStopReply"

    Friend Structure EngineStopReply
        Friend blnSuccess As Boolean
        Friend blnJobsRunning As Boolean
        Friend strMsg As String
    End Structure

#End Region 'EngineStopReply

#Region "EngineStopRequest"

    Friend Structure EngineStopRequest
        ''' <summary>
        ''' enmReason holds an IOClosedByReasons value. It is 0 when unset, which names no member of
        ''' that enum.
        ''' </summary>
        Friend enmReason As IOClosedByReasons
    End Structure

#End Region 'EngineStopRequest

#Region "EventLogTransfer"

    Friend Structure EventLogTransfer
        Friend intStationID As Integer
        Friend strPath As String
    End Structure

#End Region 'end of EventLogTransfer

#Region "IPUpdateNotification"

    Friend Structure IPUpdateNotification
        Friend intPort As Integer
        Friend strLocalIP As String
    End Structure

#End Region 'end of IPaddressUpdate

#Region "IONRestartRequest"

    Friend Structure IONRestartRequest
        ''' <summary>
        ''' enmOption defaults to 0, outside the 1 to 3 range of IONrestartOptions, until a caller
        ''' sets it. Both flags default to False.
        ''' </summary>
        Friend enmOption As IONrestartOptions
        Friend blnDoNotRestartIfRunningBackup As Boolean
        Friend blnUpdateIfPossible As Boolean
    End Structure

#End Region 'end of IONRestartRequest

#Region "JobInfo"

    Friend Structure JobInfoReply
        ''' <summary>
        ''' Carries only the FunID. The job and file data that GetJobInfoReply saves to temporary
        ''' files are not kept in this structure.
        ''' </summary>
        Friend strFunID As String
    End Structure

    Friend Structure JobInfoRequest
        Friend strFunID As String
        ''' <summary>
        ''' intJobID is the value CreateJobInfoRequest writes as text and GetJobInfoRequest parses
        ''' back with CInt.
        ''' </summary>
        Friend intJobID As Integer
    End Structure

#End Region 'end of JobInfo

#Region "LicenseInfo"

    Friend Structure LicenseInfoRequest
        Friend strFunID As String
    End Structure

    Friend Structure LicenseInfo
        Friend FunID As String
        Friend intLicenseID As Integer
        Friend strLicenseType As String
        Friend intStationID As Integer
        Friend strStationUserGivenName As String
        Friend blnCanBackup As Boolean
        Friend blnCanSend As Boolean
        Friend blnCanReceive As Boolean
        Friend blnCanMonitor As Boolean
        Friend blnExpires As Boolean
        ''' <summary>
        ''' dteExpiration stays at Date.MinValue when left unset, whatever blnExpires holds.
        ''' </summary>
        Friend dteExpiration As Date
    End Structure

    Friend Structure LicenseInfoReply
        Friend strFunID As String
        ''' <summary>
        ''' stcLicenseInfo is Nothing until assigned, so reading its Length before then throws
        ''' NullReferenceException.
        ''' </summary>
        Friend stcLicenseInfo() As LicenseInfo
    End Structure

#End Region 'end of LicenseInfo

#Region "Listen and Test"

    Friend Structure ListenerTestRequest
        Friend intPort As Integer
    End Structure

    Friend Structure ListenerTestReply
        Friend blnSuccess As Boolean
        Friend strMsg As String
    End Structure

#End Region 'end of Listen and Test

#Region "NodeAndValue"

    Friend Structure NodeNameAndValue
        ''' <summary>
        ''' This is the pair type NodeNameAndValueCollection stores. Both fields are Nothing in a
        ''' default instance, which is also what its Item property returns for -1 or a rejected
        ''' index.
        ''' </summary>
        Friend strNodeName As String
        Friend strNodeValue As String
    End Structure

#End Region 'end of NodeAndValue

#Region "PhoneContactInfo"

    Friend Structure PhoneContactInfo
        Friend ID As Integer
        Friend FirstName As String
        Friend LastName As String
        Friend Phone As String
        ''' <summary>
        ''' Type is bracketed because it is a Visual Basic keyword; member access still reads as
        ''' .Type.
        ''' </summary>
        Friend [Type] As PhoneTypes
        Friend PreferredTime As PreferredTimeNotificationOptions
    End Structure

#End Region 'end of PhoneContactInfo

#Region "PhoneNotificationUpdateNotification"

    Friend Structure PhoneNotificationUpdateNotification
        Friend enmPhoneJobNotificationType As PhoneJobNotificationTypes
        ''' <summary>
        ''' stcContactInfo is an array reference, so copies of this structure share one contact
        ''' list.
        ''' </summary>
        Friend stcContactInfo() As PhoneContactInfo
        Friend blnInactivity As Boolean
        Friend intInactivityNotificationHours As Integer
    End Structure

#End Region 'end of PhoneNotificationUpdateNotification

#Region "RegisterStationReply"

    Friend Structure RegisterStationReply
        Friend blnSuccess As Boolean
        Friend intStationID As Integer
        Friend strMsg As String

    End Structure

#End Region 'end of registerStationReply

#Region "RemoteAccessAuthorizationReply"

    Friend Structure RemoteAccessAuthorizationReply
        Friend blnSuccess As Boolean
        Friend strMsg As String
    End Structure

#End Region 'RemoteAccessAuthorizationReply

#Region "RemoteAccessAuthorizationRequest"

    Friend Structure RemoteAccessAuthorizationRequest
        Friend strStationName As String
    End Structure

#End Region 'RemoteAccessAuthorizationRequest

#Region "RemoteStationInfoRequest"

    Friend Structure RemoteStationRequest
        Friend strFunID As String
    End Structure

#End Region 'end of RemoteStationInfoRequest    

#Region "RemoteStationInfoReply"

    Friend Structure RemoteStationsReply
        ''' <summary>
        ''' structRemoteStations is Nothing until assigned, and copies of the structure share the
        ''' same array once it is.
        ''' </summary>
        Friend structRemoteStations() As RemoteStationsInfo
    End Structure

    Friend Structure RemoteStationsInfo
        Friend CompanyFunID As String
        Friend CompanyName As String
        Friend StationID As Integer
        Friend UserGivenName As String
        Friend IPAddress As String
        Friend Port As Integer
        Friend AllocatedSpace As Integer
        Friend FreeSpace As Integer
        Friend CanReceive As Boolean
        Friend ReceiveEnabled As Boolean
        Friend ReceivePath As String
        Friend NamingConvention As String
        Friend PurgeRule As Integer
        Friend PurgeValue As Integer
        Friend LicenseType As String
        Friend LocalIP As String
        Friend Monitored As Boolean
    End Structure

#End Region 'end of    RemoteStationInfoReply

#Region "RestoreFileInof"

    Friend Structure RestoreFileInfo
        Friend intVersionID As Integer
        Friend strSourcePath As String
    End Structure

#End Region 'RestoreFileInfo

#Region "RestoreBackupRequest"


#End Region ''end of RestoreBackupRequest

#Region "RestoreService_ServiceStateChanged"


#End Region

#Region "ServerAuthenticateReply"

    Friend Structure ServerAuthenticateReply
        Friend blnSuccess As Boolean
        Friend blnRegistered As Boolean
        Friend blnAllowRecieve As Boolean
        Friend blnAllowSend As Boolean
        Friend blnAllowBackup As Boolean
        Friend blnAllowExchange As Boolean
        Friend blnAllowSQLServer As Boolean
        Friend blnMonitored As Boolean
        Friend intLicenseID As Integer
        Friend intLicenseType As Integer
        Friend strLicenseVersion As String
        Friend blnExpires As Boolean
        Friend dteExpirationDate As Date
        Friend intNumberOfUpdates As Integer
        Friend strMessage As String
        Friend strUniqueID As String
    End Structure

#End Region 'end of AuthenticateReply

#Region "ServerAuthenticateRequest"

    Friend Structure ServerAuthenticateRequest
        Friend UniqueID As String
    End Structure

#End Region 'end of AuthenticateReply

#Region "StationDBRequest"

    Friend Structure StationDBRequest
        Friend strFunID As String
    End Structure

#End Region 'end of StationDBRequest  

#Region "StationDBReply"

    Friend Structure StationDBReply
        Friend strDBPath As String
    End Structure

#End Region 'end of StationDBReply  

#Region "StationEmailNotificationUpdateNotification"

    Friend Structure StationEmailNotificationUpdateNotification
        Friend enmEmailAutoNotificationType As AutoNotificationTypes
        ''' <summary>
        ''' stcEmailAddressInfo is an array, so copying this structure shares the same address list
        ''' between the copies.
        ''' </summary>
        Friend stcEmailAddressInfo() As EmailAddressInfo
        Friend strSubject As String
        Friend dtePreferredSendTime As Date
        Friend enmEmailJobNotificationType As EmailJobNotificationTypes
        Friend intEmailInactivityNotificationHours As Integer
    End Structure

#End Region

#Region "StationInfo"

    Friend Structure StationInfo
        Friend FunID As String
        Friend MACAddress As String
        Friend UniqueID As String
        Friend UserGivenName As String
        Friend Version As String
        Friend ComputerName As String
        Friend DomainName As String
        ''' <summary>
        ''' ProcessorCount and ProcessorType are Short, so they hold at most 32,767.
        ''' </summary>
        Friend ProcessorCount As Short
        Friend ProcessorManufacturer As String
        Friend ProcessorClockSpeed As String
        Friend ProcessorName As String
        Friend ProcessorDescription As String
        Friend ProcessorVersion As String
        Friend ProcessorType As Short
        Friend OSFullName As String
        Friend OSPlatform As String
        Friend OSVersion As String
        Friend Manufacturer As String
        Friend Model As String
        Friend Audio As String
        Friend Nic As String
        Friend Video As String
        Friend UpSpeed As String
        Friend DownSpeed As String
        Friend SpeedUpdated As String
        Friend ListeningPort As Integer
        Friend EncryptLevel As Integer
        Friend EncryptKey As String
        Friend LocalIP As String
        Friend DPI As Integer
        Friend TimeZone As Integer
    End Structure

#End Region 'StationInfo

#Region "StationInfoUpdate"

    Friend Structure StationInfoUpdate
        Friend strVersion As String
    End Structure

#End Region 'StationInfoUpdate

#Region "StationSettingsUpdateNotification"

    Friend Structure StationSettingsUpdateNotification
        Friend intAllocatedMegabytes As Integer
        Friend intFreeMegabytes As Integer
        Friend strReceivePath As String
        Friend strNamingConvention As String
        Friend intPurgeRule As Integer
        Friend intPurgeValue As Integer
        Friend blnReceiveEnabled As Boolean
    End Structure

#End Region 'end of StationSettingsUpdateNotification

#Region "SuggestionNotification"

    Friend Structure SuggestionNotification
        Friend strSuggestion As String
    End Structure

#End Region 'end of SuggestionNotification

#Region "TestEmailNotficationRequest"

    Friend Structure TestEmailNotificationRequest
        ''' <summary>
        ''' As in the station notification structure, the address array is shared between copies of
        ''' this structure.
        ''' </summary>
        Friend stcEmailAddressInfo() As EmailAddressInfo
        Friend strSubject As String
    End Structure

#End Region 'end of TestEmailNotificationRequest

#Region "TestMessageRequest"

    Friend Structure TestMessageRequest
        Friend intBytes As Integer
        Friend intBufferSize As Integer
    End Structure

#End Region 'end of TestMessageRequest

#Region "TestMessageReply"

    Friend Structure TestMessageReply
        Friend strMessage As String
    End Structure

#End Region 'end of TestMessageCallBackmessage

#Region "TransferCompletion"

    Friend Structure TransferCompletion
        Friend intBackupRecordID As Integer
    End Structure

#End Region 'end of TransferCompletion

#Region "TransferFile"

    Friend Structure TransferFile
        Friend intOperationID As Integer
        Friend intFileIndexID As Integer
        ''' <summary>
        ''' bytFile refers to a byte array, so copying a TransferFile copies that reference and both
        ''' copies share the same bytes.
        ''' </summary>
        Friend bytFile() As Byte
        Friend strName As String
    End Structure

#End Region 'end of TransferFile

#Region "TransferFileChunk"

    Friend Structure TransferFileChunk
        Friend blnIsZipped As Boolean
        Friend intBackupRecordID As Integer
        Friend intFileVersionID As Integer
        ''' <summary>
        ''' bytChunks is likewise shared between copies of the structure. intCurrentChunk and
        ''' intTotalChunks are plain Integers with no range enforced here.
        ''' </summary>
        Friend bytChunks() As Byte
        Friend intCurrentChunk As Integer
        Friend intTotalChunks As Integer
        Friend strFilePath As String
    End Structure

#End Region 'end of TransferFileChunk    

#Region "TransferFileFailed"

    Friend Structure TransferFileFailed
        Friend intBackupRecordID As Integer
        Friend intFileVersionID As Integer
        Friend strName As String
        ''' <summary>
        ''' lngSize is a Long, so sizes above the Integer range fit.
        ''' </summary>
        Friend lngSize As Long
        Friend strReason As String
    End Structure

#End Region 'end of TransferFileFailed

#Region "TransferFileIndex"

    Friend Structure TransferFileIndex
        Friend bytFile() As Byte
        Friend strName As String
    End Structure

#End Region 'end of TransferFileIndex


#Region "TransferInitiationReply"

    Friend Structure TransferInitiationReply
        Friend blnAccepted As Boolean
        Friend intOperationID As Integer
        Friend strMsg As String
    End Structure

#End Region 'end of TransferInitiationReply   

#Region "TransferInitiationRequest"

    Friend Structure TransferInitiationRequest
        Friend intJobID As Integer
        Friend strJobName As String
        Friend intBackupRecordID As Integer
        Friend strStationName As String
        Friend intFileCount As Integer
        Friend lngFileSize As Long
        Friend intPurgeRule As Integer
        Friend intPurgeValue As Integer
        ''' <summary>
        ''' The four enum-typed fields default to 0 until set; for OutputFileTypes that value names
        ''' no member.
        ''' </summary>
        Friend enmCompression As CompressionLevel
        Friend enmEncryption As Encryption
        Friend enmTransferType As TransferTypes
        Friend enmOutputType As OutputFileTypes
        Friend strParentBackupPath As String
    End Structure

#End Region 'end of TransferInitiationRequest

#End Region 'end of Structures

End Class
End Namespace
