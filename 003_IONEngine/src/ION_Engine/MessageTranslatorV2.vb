' Builds and parses the XML messages that carry database copies, IP and settings updates, phone
' and email notification setup, allocated-space figures and file-transfer events. Each Create
' function collects short tag/value pairs into a NodeNameAndValueCollection and passes them, with
' an EventTypes value, to CreateXML, which returns the message text. The matching Get function
' finds the top node of that text with GetTopNode, reads each tag's InnerText and fills a result
' structure, mostly by letting the text convert implicitly to numbers, Booleans and enums. A
' Create and its Get must therefore agree on tag names and value forms: Booleans travel as
' "True"/"False", enums as integers, dates as Windows file times, and lists as repeated child
' nodes holding pipe-separated fields. A few readers fill in defaults when an optional tag is
' absent, but most expect every tag they read to be present.
Imports Dart.PowerTCP.Zip
Imports System.Xml

Namespace ION_Engine
Partial Friend Class MessageTranslator

#Region "XML Tagging--------------------------------------------------------------------------------------"
#End Region

#Region "Other Messages-------------------------------------------------------------------------------"
    ''' <summary>
    ''' Puts a whole database file into one message by reading every byte of the file at strPathToDB
    ''' into memory. It turns those bytes into text with the shared Encoder and stores the text
    ''' under the m_strNOD_DATABASE tag, so the message grows with the file. A missing or locked
    ''' file makes ReadAllBytes throw before any XML is built.
    ''' </summary>
    Friend Shared Function CreateStationDBReply(ByVal strPathToDB As String) As String
        Dim xmlMsg As XmlDocument = New XmlDocument
        Dim Attributes As NodeNameAndValueCollection = New NodeNameAndValueCollection
        Dim bytDB As Byte() = IO.File.ReadAllBytes(strPathToDB)


        Attributes.Add(m_strNOD_DATABASE, Encoder.GetString(bytDB))
        Dim strMsg As String = CreateXML(EventTypes.StationDBReply, Attributes)
        Return strMsg
    End Function

    Friend Shared Function GetStationDBReply(ByVal strMsg As String, ByVal strFunID As String, ByVal intStationID As Integer) As StationDBReply
        Dim topNode As XmlNode = GetTopNode(strMsg)
        Dim lstResult As StationDBReply
        ' Reverses CreateStationDBReply by turning the database tag's text back into bytes with
        ' the same Encoder. The saved file matches the sent one only if Encoder.GetBytes undoes
        ' Encoder.GetString. If the tag is absent, SelectSingleNode returns Nothing and reading
        ' InnerText throws.
        Dim bytDB As Byte() = Encoder.GetBytes(topNode.SelectSingleNode(m_strNOD_DATABASE).InnerText)
        ' The file name comes from the function ID and the station ID. For example, strFunID "F1"
        ' and intStationID 7 give "F1 - 7.MDB".
        Dim strFileName As String = strFunID & " - " & intStationID & ".MDB"
        Dim strPath As String = My.Computer.FileSystem.SpecialDirectories.Desktop
        ' The separator is added only when the Desktop path lacks one, so the file name is neither
        ' glued onto the folder name nor preceded by a doubled separator.
        If strPath.EndsWith(IO.Path.DirectorySeparatorChar) = False Then strPath &= IO.Path.DirectorySeparatorChar
        strPath &= strFileName

        ' Passing False for append overwrites any existing file of that name, so a repeated reply
        ' for the same function and station replaces the earlier copy.
        My.Computer.FileSystem.WriteAllBytes(strPath, bytDB, False)

        ' The caller gets only the path of the saved copy, not the bytes themselves.
        lstResult.strDBPath = strPath

        Return lstResult
    End Function


    ''' <summary>
    ''' Tells the peer the port and local IP address the station now listens on. PO holds the port
    ''' as decimal text and LP holds the address string.
    ''' </summary>
    Friend Shared Function CreateStationIPupdateNotification(ByVal intListeningPort As Integer, ByVal strLocalIP As String) As String
        Dim xmlMsg As XmlDocument = New XmlDocument
        Dim Attributes As NodeNameAndValueCollection = New NodeNameAndValueCollection
        Attributes.Add("PO", intListeningPort.ToString)
        Attributes.Add("LP", strLocalIP)
        Dim strMsg As String = CreateXML(EventTypes.StationIPupdateNotification, Attributes)
        Return strMsg
    End Function

    Friend Shared Function GetStationIPupdateNotification(ByVal strMsg As String) As IPUpdateNotification
        Dim topNode As XmlNode = GetTopNode(strMsg)
        Dim lstResult As IPUpdateNotification
        ' The port text converts implicitly to the Integer field, so a missing PO tag or
        ' non-numeric text throws out of this function.
        lstResult.intPort = topNode.SelectSingleNode("PO").InnerText

        ' When LP is absent, SelectSingleNode returns Nothing and reading InnerText throws. The
        ' Catch turns that into an empty address, so messages without LP still parse.
        Try 'Handle the new local IP value
            lstResult.strLocalIP = topNode.SelectSingleNode("LP").InnerText
        Catch objException As Exception
            lstResult.strLocalIP = ""
        End Try
        Return lstResult
    End Function


    ''' <summary>
    ''' The confirmation carries no tags, so the event type alone is the whole message.
    ''' </summary>
    Friend Shared Function CreateStationIPupdateConfirmation() As String
        Dim xmlMsg As XmlDocument = New XmlDocument
        Dim Attributes As NodeNameAndValueCollection = New NodeNameAndValueCollection
        Dim strMsg As String = CreateXML(EventTypes.StationIPupdateConfirmation, Attributes)
        Return strMsg
    End Function

    ''' <summary>
    ''' Packs the station's storage and receive settings into seven tags. Boolean.ToString writes
    ''' "True" or "False", which GetStationSettingsUpdate converts back implicitly.
    ''' </summary>
    Friend Shared Function CreateStationSettingsUpdate(ByVal blnReceiveEnabled As Boolean, ByVal strReceivePath As String, _
                            ByVal strNamingConvention As String, ByVal intPurgeRule As Integer, ByVal intPurgeValue As Integer, _
                         ByVal intAllocatedMegabytes As Integer, ByVal intFreeMegabytes As Integer) As String
        Dim xmlMsg As XmlDocument = New XmlDocument
        Dim Attributes As NodeNameAndValueCollection = New NodeNameAndValueCollection
        Attributes.Add("AM", intAllocatedMegabytes.ToString)
        Attributes.Add("FM", intFreeMegabytes.ToString)
        Attributes.Add("RE", blnReceiveEnabled.ToString)
        Attributes.Add("RP", strReceivePath)
        Attributes.Add("NC", strNamingConvention)
        Attributes.Add("PR", intPurgeRule.ToString)
        Attributes.Add("PV", intPurgeValue.ToString)
        Dim strMsg As String = CreateXML(EventTypes.StationSettingsUpdateNotification, Attributes)
        Return strMsg
    End Function

    ''' <summary>
    ''' Updates any settings on the station
    ''' </summary>
    Friend Shared Function GetStationSettingsUpdate(ByVal strMsg As String) As StationSettingsUpdateNotification
        ' All seven tags must be present, because a missing tag makes SelectSingleNode return
        ' Nothing and InnerText throw. The text converts implicitly to the Integer and Boolean
        ' fields, so malformed numbers also throw here.
        Dim topNode As XmlNode = GetTopNode(strMsg)
        Dim lstResult As StationSettingsUpdateNotification
        lstResult.intAllocatedMegabytes = topNode.SelectSingleNode("AM").InnerText
        lstResult.intFreeMegabytes = topNode.SelectSingleNode("FM").InnerText
        lstResult.intPurgeRule = topNode.SelectSingleNode("PR").InnerText
        lstResult.intPurgeValue = topNode.SelectSingleNode("PV").InnerText
        lstResult.blnReceiveEnabled = topNode.SelectSingleNode("RE").InnerText
        lstResult.strNamingConvention = topNode.SelectSingleNode("NC").InnerText
        lstResult.strReceivePath = topNode.SelectSingleNode("RP").InnerText
        Return lstResult
    End Function

    ''' <summary>
    ''' Encodes the phone notification setup. The notification type goes under PNT as its integer
    ''' value, the inactivity flag and hours go under IA and IH, and each contact becomes one
    ''' pipe-joined string.
    ''' </summary>
    Friend Shared Function CreatePhoneNotificationUpdate(ByVal enmPhoneJobNotificationType As PhoneJobNotificationTypes, _
    ByVal stcContactInfo() As PhoneContactInfo, ByVal blnInactity As Boolean, ByVal intInactivityHours As Integer) As String
        Dim xmlMsg As XmlDocument = New XmlDocument
        Dim Attributes As NodeNameAndValueCollection = New NodeNameAndValueCollection
        Attributes.Add("PNT", CInt(enmPhoneJobNotificationType).ToString)
        Attributes.Add("IA", blnInactity.ToString)
        Attributes.Add("IH", intInactivityHours.ToString)

        Dim intNext As Integer = 0
        ' Each contact becomes six fields in a fixed order:
        ' ID|FirstName|LastName|Phone|PreferredTime|Type, for example "5|A|B|555|9|1". The reader
        ' splits on the pipe and takes positions 0 to 5, so no field may itself contain a pipe.
        For Each stcItem As PhoneContactInfo In stcContactInfo
            Attributes.Add("CO" & intNext.ToString, _
            stcItem.ID.ToString & "|" & stcItem.FirstName & "|" & stcItem.LastName & "|" & stcItem.Phone _
            & "|" & stcItem.PreferredTime & "|" & stcItem.Type)
        Next

        Dim strMsg As String = CreateXML(EventTypes.PhoneNotficationUpdateNotification, Attributes)
        Return strMsg
    End Function

    Friend Shared Function GetPhoneNotificationUpdate(ByVal strMsg As String) As PhoneNotificationUpdateNotification
        Dim topNode As XmlNode = GetTopNode(strMsg)
        Dim lstResult As PhoneNotificationUpdateNotification
        ' These conversions are explicit, so a missing tag or text that CInt or CBool cannot
        ' convert throws before any contact is read.
        lstResult.enmPhoneJobNotificationType = CInt(topNode.SelectSingleNode("PNT").InnerText)
        lstResult.blnInactivity = CBool(topNode.SelectSingleNode("IA").InnerText)
        lstResult.intInactivityNotificationHours = CInt(topNode.SelectSingleNode("IH").InnerText)

        'Parse the phone info
        Dim stcPhoneInfo() As PhoneContactInfo = Nothing
        Dim intNext As Integer = 0 'Tracks the next index in the array
        ' Contacts are found by scanning every child node whose name begins with "CO", in document
        ' order, so the number after the prefix is never used. No other tag in this message may
        ' start with "CO", or it would be parsed as a contact.
        For Each ndeChild As XmlNode In topNode.ChildNodes
            If ndeChild.Name.StartsWith("CO") Then
                'Expand the array by one
                ReDim Preserve stcPhoneInfo(intNext)
                'Get the to be processed node into a string array
                Dim strInfo() As String = Split(ndeChild.InnerText, "|")
                'Add the information to the current node in the array
                stcPhoneInfo(intNext).ID = CInt(strInfo(0))
                stcPhoneInfo(intNext).FirstName = CStr(strInfo(1))
                stcPhoneInfo(intNext).LastName = CStr(strInfo(2))
                stcPhoneInfo(intNext).Phone = CStr(strInfo(3))
                ' PreferredTime and Type must be integer text or CInt throws. A stored string with
                ' fewer than six parts fails with an index error at the first missing position.
                stcPhoneInfo(intNext).PreferredTime = CInt(strInfo(4))
                stcPhoneInfo(intNext).Type = CInt(strInfo(5))

                intNext += 1 'Update the index
            End If
        Next
        'Copy the phone info to the result
        lstResult.stcContactInfo = stcPhoneInfo

        ' If no CO node was found, stcContactInfo stays Nothing rather than becoming an empty
        ' array, so callers must check for Nothing before looping.
        Return lstResult
    End Function

    ''' <summary>
    ''' Encodes the station's email notification settings: the job notification type and
    ''' auto-notification type as integers, the subject, the preferred send time and the inactivity
    ''' hours, followed by any addresses.
    ''' </summary>
    Friend Shared Function CreateStationEmailNotificationUpdate(ByVal enmEmailJobNotificationType As EmailJobNotificationTypes, _
    ByVal stcEmailInfo() As EmailAddressInfo, ByVal strSubject As String, ByVal dtePreferredSendTime As Date, _
    ByVal enmEmailAutoNotificationType As AutoNotificationTypes, ByVal intEmailInactivityNotificationHours As Integer) As String
        Dim xmlMsg As XmlDocument = New XmlDocument
        Dim Attributes As NodeNameAndValueCollection = New NodeNameAndValueCollection
        Attributes.Add("ENT", CInt(enmEmailJobNotificationType).ToString)
        Attributes.Add("SUB", strSubject)
        ' ToFileTime turns the local Date into a UTC Windows file time, which counts
        ' 100-nanosecond ticks since 1601, and writes it as a decimal number. The reader converts
        ' it back to local time with Date.FromFileTime. A date before 1601 makes ToFileTime throw.
        Attributes.Add("ST", dtePreferredSendTime.ToFileTime.ToString)
        Attributes.Add("IT", CInt(enmEmailAutoNotificationType).ToString)
        Attributes.Add("IH", intEmailInactivityNotificationHours.ToString)

        Dim intNext As Integer = 0
        ' A Nothing address list writes no EM tags, and the reader turns that back into a Nothing
        ' array.
        If stcEmailInfo IsNot Nothing Then
            For Each stcItem As EmailAddressInfo In stcEmailInfo
                ' Each address travels as "Name|Email". The reader takes part 0 as the name and
                ' part 1 as the address, so a pipe inside the name would shift the address.
                Attributes.Add("EM" & intNext.ToString, _
                 stcItem.Name & "|" & stcItem.Email)
            Next
        End If

        Dim strMsg As String = CreateXML(EventTypes.StationEmailNotficationUpdateNotification, Attributes)
        Return strMsg
    End Function

    Friend Shared Function GetStationEmailNotificationUpdate(ByVal strMsg As String) As StationEmailNotificationUpdateNotification
        Dim topNode As XmlNode = GetTopNode(strMsg)
        Dim lstResult As StationEmailNotificationUpdateNotification
        ' ENT and SUB must be present. ENT's integer text converts implicitly to the enum field.
        lstResult.enmEmailJobNotificationType = topNode.SelectSingleNode("ENT").InnerText
        lstResult.strSubject = topNode.SelectSingleNode("SUB").InnerText
        ' ST is read as a file time when it is numeric and is otherwise parsed as a date string
        ' with CDate, so both forms are accepted. A non-numeric string that CDate cannot parse
        ' throws.
        If IsNumeric(topNode.SelectSingleNode("ST").InnerText) Then
            lstResult.dtePreferredSendTime = Date.FromFileTime(topNode.SelectSingleNode("ST").InnerText)
        Else
            lstResult.dtePreferredSendTime = CDate(topNode.SelectSingleNode("ST").InnerText)
        End If

        'Check whether the newer parameters are present
        If topNode.SelectSingleNode("IT") IsNot Nothing Then
            lstResult.enmEmailAutoNotificationType = topNode.SelectSingleNode("IT").InnerText
            lstResult.intEmailInactivityNotificationHours = topNode.SelectSingleNode("IH").InnerText
        Else 'If not set the variables to the previous default values
            lstResult.enmEmailAutoNotificationType = AutoNotificationTypes.Disabled
            lstResult.intEmailInactivityNotificationHours = 1
        End If

        'Parse the email info
        Dim stcEmailInfo() As EmailAddressInfo = Nothing
        Dim intNext As Integer = 0 'Tracks the next index in the array
        ' Addresses are taken from every child whose name begins with "EM". No other tag in this
        ' message starts with that prefix, since ENT begins with "EN". An entry without a pipe
        ' fails at strInfo(1).
        For Each ndeChild As XmlNode In topNode.ChildNodes
            If ndeChild.Name.StartsWith("EM") = True Then
                'Expand the array by one
                ReDim Preserve stcEmailInfo(intNext)
                'Get the to be processed node into a string array
                Dim strInfo() As String = Split(ndeChild.InnerText, "|")
                'Add the information to the current node in the array
                stcEmailInfo(intNext).Name = strInfo(0)
                stcEmailInfo(intNext).Email = strInfo(1)

                intNext += 1 'Update the index
            End If
        Next
        'Copy the email info to the result
        lstResult.stcEmailAddressInfo = stcEmailInfo
        ' If no EM tag was found, stcEmailAddressInfo is Nothing rather than an empty array.
        Return lstResult
    End Function

    ''' <summary>
    ''' Uses the same SUB tag and "Name|Email" address format as the station email message, so the
    ''' same prefix parsing reads it back. stcEmailInfo must not be Nothing, because the loop
    ''' enumerates it directly.
    ''' </summary>
    Friend Shared Function CreateTestEmailNotificationRequest(ByVal stcEmailInfo() As EmailAddressInfo, ByVal strSubject As String) As String
        Dim xmlMsg As XmlDocument = New XmlDocument
        Dim Attributes As NodeNameAndValueCollection = New NodeNameAndValueCollection

        Attributes.Add("SUB", strSubject)
        Dim intNext As Integer = 0
        For Each stcItem As EmailAddressInfo In stcEmailInfo
            Attributes.Add("EM" & intNext.ToString, _
             stcItem.Name & "|" & stcItem.Email)
        Next

        Dim strMsg As String = CreateXML(EventTypes.TestEmailNotficationRequest, Attributes)
        Return strMsg
    End Function

    Friend Shared Function GetTestEmailNotificationRequest(ByVal strMsg As String) As TestEmailNotificationRequest
        Dim topNode As XmlNode = GetTopNode(strMsg)
        Dim lstResult As TestEmailNotificationRequest
        ' SUB must be present, or reading its InnerText throws.
        lstResult.strSubject = topNode.SelectSingleNode("SUB").InnerText

        'Parse the email info
        Dim stcEmailInfo() As EmailAddressInfo = Nothing
        Dim intNext As Integer = 0 'Tracks the next index in the array
        ' Parses addresses the same way as GetStationEmailNotificationUpdate, keeping document
        ' order and returning a Nothing array when there are no EM tags.
        For Each ndeChild As XmlNode In topNode.ChildNodes
            If ndeChild.Name.StartsWith("EM") = True Then
                'Expand the array by one
                ReDim Preserve stcEmailInfo(intNext)
                'Get the to be processed node into a string array
                Dim strInfo() As String = Split(ndeChild.InnerText, "|")
                'Add the information to the current node in the array
                stcEmailInfo(intNext).Name = strInfo(0)
                stcEmailInfo(intNext).Email = strInfo(1)

                intNext += 1 'Update the index
            End If
        Next
        'Copy the email info to the result
        lstResult.stcEmailAddressInfo = stcEmailInfo
        Return lstResult
    End Function

    ''' <summary>
    ''' Carries only the allocated and free megabytes, under the same AM and FM tag names that the
    ''' settings update uses.
    ''' </summary>
    Friend Shared Function CreateAllocatedSpaceUpdate(ByVal intAllocatedMegabytes As Integer, ByVal intFreeMegabytes As Integer) As String
        Dim xmlMsg As XmlDocument = New XmlDocument
        Dim Attributes As NodeNameAndValueCollection = New NodeNameAndValueCollection
        Attributes.Add("AM", intAllocatedMegabytes.ToString)
        Attributes.Add("FM", intFreeMegabytes.ToString)

        Dim strMsg As String = CreateXML(EventTypes.AllocatedSpaceUpdateNotification, Attributes)
        Return strMsg
    End Function

    ''' <summary>
    ''' Called by a station object to read an allocated space update for whatever reason
    ''' </summary>
    Friend Shared Function GetAllocatedSpaceUpdate(ByVal strMsg As String) As AllocatedSpaceNotification
        ' Both tags must be present, and their text converts implicitly to the Integer fields.
        Dim topNode As XmlNode = GetTopNode(strMsg)
        Dim lstResult As AllocatedSpaceNotification
        lstResult.intAllocatedMegabytes = topNode.SelectSingleNode("AM").InnerText
        lstResult.intFreeMegabytes = topNode.SelectSingleNode("FM").InnerText
        Return lstResult
    End Function

#End Region
#Region "Transfer Messages----------------------------------------------------------------------------"
    ''' <summary>
    ''' Describes a transfer about to start: the job, the operation, the station, the file count and
    ''' total size, the purge rule, the output type, the transfer type, the compression, the
    ''' encryption and the parent backup path. Enums, including the Dart.PowerTCP.Zip compression
    ''' and encryption values, are written as integers, so both ends must use the same enum
    ''' definitions for a value to keep its meaning.
    ''' </summary>
    Friend Shared Function CreateTransferInitiationRequest(ByVal intJobID As Integer, ByVal strJobName As String, ByVal intOperationID As Integer, ByVal strStationName As String, ByVal intFileCount As Integer, _
                ByVal lngFileSize As Long, ByVal intPurgeRule As Integer, ByVal intPurgeValue As Integer, _
                ByVal enmOutputType As OutputFileTypes, _
                ByVal enmCompression As Dart.PowerTCP.Zip.CompressionLevel, _
                ByVal enmEncryption As Dart.PowerTCP.Zip.Encryption, ByVal enmTransferType As TransferTypes, ByVal strParentBackupPath As String) As String
        Dim xmlMsg As XmlDocument = New XmlDocument
        Dim Attributes As NodeNameAndValueCollection = New NodeNameAndValueCollection
        Attributes.Add(m_strNOD_JOBID, intJobID.ToString)
        Attributes.Add("JN", strJobName)
        ' The operation ID goes under m_strNOD_OPERATION_ID. GetTransferInitiationRequest reads it
        ' into intBackupRecordID, so the operation ID and the backup record ID are the same number
        ' on the wire.
        Attributes.Add(m_strNOD_OPERATION_ID, intOperationID)
        Attributes.Add("FC", intFileCount.ToString)
        Attributes.Add("FS", lngFileSize.ToString)
        Attributes.Add("SN", strStationName)
        Attributes.Add("PR", intPurgeRule.ToString)
        Attributes.Add("PV", intPurgeValue.ToString)
        Attributes.Add("OU", CInt(enmOutputType).ToString)
        Attributes.Add("TT", CInt(enmTransferType).ToString)
        Attributes.Add("CO", CInt(enmCompression).ToString)
        Attributes.Add("EN", CInt(enmEncryption).ToString)
        Attributes.Add("PB", strParentBackupPath)
        Dim strMsg As String = CreateXML(EventTypes.TransferInitiationRequest, Attributes)
        Return strMsg
    End Function

    Friend Shared Function GetTransferInitiationRequest(ByVal strMsg As String) As TransferInitiationRequest
        Dim topNode As XmlNode = GetTopNode(strMsg)
        Dim lstResult As TransferInitiationRequest
        ' Every tag read here must be present. Its text converts implicitly to the Integer, Long
        ' and enum fields, so bad numeric text throws.
        lstResult.intJobID = topNode.SelectSingleNode(m_strNOD_JOBID).InnerText
        lstResult.intBackupRecordID = topNode.SelectSingleNode(m_strNOD_OPERATION_ID).InnerText
        lstResult.strJobName = topNode.SelectSingleNode("JN").InnerText
        lstResult.strStationName = topNode.SelectSingleNode("SN").InnerText
        lstResult.intFileCount = topNode.SelectSingleNode("FC").InnerText
        lstResult.lngFileSize = topNode.SelectSingleNode("FS").InnerText
        ' The enum fields receive integer text converted implicitly. An integer that matches no
        ' member is still assigned, because Visual Basic enums accept any value of their
        ' underlying type.
        lstResult.enmTransferType = topNode.SelectSingleNode("TT").InnerText
        lstResult.enmCompression = topNode.SelectSingleNode("CO").InnerText
        lstResult.enmEncryption = topNode.SelectSingleNode("EN").InnerText
        lstResult.enmOutputType = topNode.SelectSingleNode("OU").InnerText
        lstResult.strParentBackupPath = topNode.SelectSingleNode("PB").InnerText
        Return lstResult
    End Function

    ''' <summary>
    ''' Answers an initiation request. CStr writes the accept flag under ACC as "True" or "False",
    ''' echoes the operation ID and carries a free-text message under m_strNOD_MESSAGE.
    ''' </summary>
    Friend Shared Function CreateTransferInitiationReply(ByVal blnAccepted As Boolean, ByVal intOperationID As Integer, ByVal strMsg As String) As String
        Dim xmlMsg As XmlDocument = New XmlDocument
        Dim Attributes As NodeNameAndValueCollection = New NodeNameAndValueCollection
        Attributes.Add("ACC", CStr(blnAccepted))
        Attributes.Add(m_strNOD_OPERATION_ID, CStr(intOperationID))
        Attributes.Add(m_strNOD_MESSAGE, strMsg)
        Dim strReply As String = CreateXML(EventTypes.TransferInitiationReply, Attributes)
        Return strReply
    End Function

    Friend Shared Function GetTransferInitiationReply(ByVal strMsg As String) As TransferInitiationReply
        Dim topNode As XmlNode = GetTopNode(strMsg)
        Dim lstResult As TransferInitiationReply
        ' The ACC text converts implicitly back to Boolean, so any other text in that tag throws.
        lstResult.blnAccepted = topNode.SelectSingleNode("ACC").InnerText
        lstResult.intOperationID = topNode.SelectSingleNode(m_strNOD_OPERATION_ID).InnerText
        lstResult.strMsg = topNode.SelectSingleNode(m_strNOD_MESSAGE).InnerText
        Return lstResult
    End Function


    ''' <summary>
    ''' Signals that a transfer finished, carrying only the operation ID.
    ''' </summary>
    Friend Shared Function CreateTransferCompletion(ByVal intOperationID As Integer) As String
        Dim xmlMsg As XmlDocument = New XmlDocument
        Dim Attributes As NodeNameAndValueCollection = New NodeNameAndValueCollection
        Attributes.Add(m_strNOD_OPERATION_ID, CStr(intOperationID))
        Dim strMsg As String = CreateXML(EventTypes.TransferCompletion, Attributes)
        Return strMsg
    End Function

    Friend Shared Function GetTransferCompletion(ByVal strMsg As String) As TransferCompletion
        Dim topNode As XmlNode = GetTopNode(strMsg)
        Dim lstResult As TransferCompletion
        ' The operation ID is read into intBackupRecordID, the same mapping
        ' GetTransferInitiationRequest uses.
        lstResult.intBackupRecordID = topNode.SelectSingleNode(m_strNOD_OPERATION_ID).InnerText
        Return lstResult
    End Function


    ''' <summary>
    ''' Reports a transfer the user stopped. The end time is written as a file time, as the email
    ''' send time is, and the monitored flag and job name go under MON and JOB.
    ''' </summary>
    Friend Shared Function CreateTransferStoppedByUserNotification(ByVal intJobID As Integer, ByVal strJobName As String, ByVal intOperationID As Integer, _
    ByVal dteEndTime As Date, ByVal blnMonitored As Boolean) As String
        Dim xmlMsg As XmlDocument = New XmlDocument
        Dim Attributes As NodeNameAndValueCollection = New NodeNameAndValueCollection
        Attributes.Add(m_strNOD_JOBID, intJobID.ToString)
        Attributes.Add(m_strNOD_OPERATION_ID, intOperationID.ToString)
        Attributes.Add(m_strNOD_END_TIME, dteEndTime.ToFileTime.ToString)
        Attributes.Add("MON", blnMonitored.ToString)
        Attributes.Add("JOB", strJobName)
        Dim strMsg As String = CreateXML(EventTypes.TransferStoppedByUserNotification, Attributes)
        Return strMsg
    End Function

    Friend Shared Function GetTransferStoppedByUserNotification(ByVal strMsg As String) _
    As TransferStoppedByUserNotification
        Dim topNode As XmlNode = GetTopNode(strMsg)
        Dim lstResult As TransferStoppedByUserNotification
        lstResult.intJobID = topNode.SelectSingleNode(m_strNOD_JOBID).InnerText
        lstResult.intBackupRecordID = topNode.SelectSingleNode(m_strNOD_OPERATION_ID).InnerText
        ' Uses the same fallback as the email send time: a numeric value is read as a file time
        ' and anything else goes through CDate.
        If IsNumeric(topNode.SelectSingleNode(m_strNOD_END_TIME).InnerText) Then
            lstResult.dteEndTime = Date.FromFileTime(topNode.SelectSingleNode(m_strNOD_END_TIME).InnerText)
        Else
            lstResult.dteEndTime = CDate(topNode.SelectSingleNode(m_strNOD_END_TIME).InnerText)
        End If
        ' MON and JOB are optional in this reader. A missing MON gives False and a missing JOB
        ' gives an empty name, so messages without those tags still parse.
        If topNode.SelectSingleNode("MON") Is Nothing Then
            lstResult.blnMonitored = False
        Else
            lstResult.blnMonitored = topNode.SelectSingleNode("MON").InnerText
        End If

        If topNode.SelectSingleNode("JOB") Is Nothing = False Then
            lstResult.strJobName = topNode.SelectSingleNode("JOB").InnerText
        Else
            lstResult.strJobName = ""
        End If

        Return lstResult
    End Function

    ''' <summary>
    ''' Reports an error while sending a file. MON is added as a Boolean and becomes text
    ''' implicitly, ERR carries the error text and FN names the file involved.
    ''' </summary>
    Friend Shared Function CreateTransferSendProcessErrorNotification(ByVal intJobID As Integer, ByVal intOperationID As Integer, _
    ByVal dteEndTime As Date, ByVal blnMonitored As Boolean, ByVal strError As String, ByVal strFileName As String, ByVal strJobName As String) As String
        Dim xmlMsg As XmlDocument = New XmlDocument
        Dim Attributes As NodeNameAndValueCollection = New NodeNameAndValueCollection
        Attributes.Add(m_strNOD_JOBID, intJobID.ToString)
        Attributes.Add(m_strNOD_OPERATION_ID, intOperationID.ToString)
        Attributes.Add(m_strNOD_END_TIME, dteEndTime.ToFileTime.ToString)
        Attributes.Add("MON", blnMonitored)
        Attributes.Add("FN", strFileName)
        Attributes.Add("JN", strJobName)
        Attributes.Add("ERR", strError)
        Dim strMsg As String = CreateXML(EventTypes.TransferSendProcessErrorNotification, Attributes)
        Return strMsg
    End Function

    Friend Shared Function GetTransferSendProcessErrorNotification(ByVal strMsg As String) As TransferSendProcessErrorNotification
        Dim topNode As XmlNode = GetTopNode(strMsg)
        Dim lstResult As TransferSendProcessErrorNotification
        lstResult.intJobID = topNode.SelectSingleNode(m_strNOD_JOBID).InnerText
        lstResult.intOperationID = topNode.SelectSingleNode(m_strNOD_OPERATION_ID).InnerText

        If IsNumeric(topNode.SelectSingleNode(m_strNOD_END_TIME).InnerText) Then
            lstResult.dteTime = Date.FromFileTime(topNode.SelectSingleNode(m_strNOD_END_TIME).InnerText)
        Else
            lstResult.dteTime = CDate(topNode.SelectSingleNode(m_strNOD_END_TIME).InnerText)
        End If
        ' Here MON, ERR, FN and JN are all required, unlike the optional tags in the
        ' stopped-by-user reader, so a missing one throws.
        lstResult.blnMonitored = topNode.SelectSingleNode("MON").InnerText
        lstResult.strError = topNode.SelectSingleNode("ERR").InnerText
        lstResult.strFileName = topNode.SelectSingleNode("FN").InnerText
        lstResult.strJobName = topNode.SelectSingleNode("JN").InnerText
        Return lstResult
    End Function

    ''' <summary>
    ''' Reports an error on the receiving side. The message carries only the operation ID, the time,
    ''' the file name and the error text, with no job ID or monitored flag.
    ''' </summary>
    Friend Shared Function CreateTransferReceiveProcessErrorNotification(ByVal intOperationID As Integer, ByVal dteEndTime As Date, ByVal strError As String, ByVal strFileName As String) As String
        Dim xmlMsg As XmlDocument = New XmlDocument
        Dim Attributes As NodeNameAndValueCollection = New NodeNameAndValueCollection
        Attributes.Add(m_strNOD_OPERATION_ID, intOperationID.ToString)
        Attributes.Add(m_strNOD_END_TIME, dteEndTime.ToFileTime.ToString)
        Attributes.Add("FN", strFileName)
        Attributes.Add("ERR", strError)
        Dim strMsg As String = CreateXML(EventTypes.TransferReceiveProcessErrorNotification, Attributes)
        Return strMsg
    End Function

    Friend Shared Function GetTransferReceiveProcessErrorNotification(ByVal strMsg As String) As TransferReceiveProcessErrorNotification
        Dim topNode As XmlNode = GetTopNode(strMsg)
        Dim lstResult As TransferReceiveProcessErrorNotification
        lstResult.intOperationID = topNode.SelectSingleNode(m_strNOD_OPERATION_ID).InnerText
        ' The time tag again accepts either a file time number or a date string that CDate can
        ' parse.
        If IsNumeric(topNode.SelectSingleNode(m_strNOD_END_TIME).InnerText) Then
            lstResult.dteTime = Date.FromFileTime(topNode.SelectSingleNode(m_strNOD_END_TIME).InnerText)
        Else
            lstResult.dteTime = CDate(topNode.SelectSingleNode(m_strNOD_END_TIME).InnerText)
        End If

        lstResult.strError = topNode.SelectSingleNode("ERR").InnerText
        lstResult.strFileName = topNode.SelectSingleNode("FN").InnerText
        Return lstResult
    End Function

    ''' <summary>
    ''' Reports a transfer stopped by an exception. It uses the same job, operation, time, MON and
    ''' JOB tags as the stopped-by-user message, plus ERR built from the exception.
    ''' </summary>
    Friend Shared Function CreateTransferStoppedByErrorNotification(ByVal intJobID As Integer, ByVal strJobName As String, ByVal intOperationID As Integer, _
    ByVal dteEndTime As Date, ByVal blnMonitored As Boolean, ByVal ex As Exception) As String
        Dim xmlMsg As XmlDocument = New XmlDocument
        Dim Attributes As NodeNameAndValueCollection = New NodeNameAndValueCollection
        Attributes.Add(m_strNOD_JOBID, intJobID.ToString)
        Attributes.Add(m_strNOD_OPERATION_ID, intOperationID.ToString)
        Attributes.Add(m_strNOD_END_TIME, dteEndTime.ToFileTime.ToString)
        Attributes.Add("MON", blnMonitored)
        Attributes.Add("JOB", strJobName)
        ' The error text joins the short message and the full exception text with "||". For
        ' example, ex.Message "Disk full" gives "Message=Disk full||Full=" followed by
        ' ex.ToString, which holds the type name, message and stack trace. ex must not be Nothing,
        ' or building this string throws.
        Dim strError As String = "Message=" & ex.Message & "||Full=" & ex.ToString
        Attributes.Add("ERR", strError)
        Dim strMsg As String = CreateXML(EventTypes.TransferStoppedByErrorNotification, Attributes)
        Return strMsg
    End Function

#End Region

End Class
End Namespace
