' Converts engine control, remote-access, file-system browsing and job-progress messages to XML
' strings and back. Each Create function puts named values into a NodeNameAndValueCollection and
' passes them, with an EventTypes value, to CreateXML. Its Get partner calls GetTopNode on the
' received string and reads the same element names back into a string, a structure or an array.
' The drive-listing and folder-listing replies are the exception: they build their XML by hand,
' with one attribute-bearing element per entry. A Create/Get pair only round-trips while both
' sides use the same node names and value formats, so a rename or format change must be made on
' both sides together.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Security.Cryptography
Imports System.Data.SqlClient
Imports System.Environment


Namespace ION_Engine
Partial Friend Class MessageTranslator

#Region "TakeControl"
    ''' <summary>
    ''' The outcome goes out as SU, which is the "True" or "False" text from Boolean.ToString, plus
    ''' a free-text message. GetTakeControlReply reads exactly these two elements back.
    ''' </summary>
    Friend Shared Function CreateTakeControlReply(ByVal blnSuccess As Boolean, ByVal strMsg As String) As String
        Dim doc As New System.Xml.XmlDocument
        Dim nnv As New NodeNameAndValueCollection
        nnv.Add(("SU"), blnSuccess.ToString)
        nnv.Add(m_strNOD_MESSAGE, strMsg)

        CreateTakeControlReply = CreateXML(EventTypes.xoTakeControlReply, nnv)
    End Function

    ''' <summary>
    ''' Reuses the RemoteAccessAuthorizationReply structure because a take-control reply carries the
    ''' same SU and message elements. If either element is absent, SelectSingleNode returns Nothing
    ''' and the InnerText access throws NullReferenceException.
    ''' </summary>
    Friend Shared Function GetTakeControlReply(ByVal strMsg As String) As RemoteAccessAuthorizationReply
        Dim nod As System.Xml.XmlNode
        nod = GetTopNode(strMsg)

        Dim rtn As RemoteAccessAuthorizationReply
        ' CBool accepts the "True"/"False" text written by Boolean.ToString in any letter case. It
        ' also accepts numeric text, where zero means False. Any other text throws
        ' InvalidCastException.
        rtn.blnSuccess = CBool(nod.SelectSingleNode(("SU")).InnerText)
        rtn.strMsg = nod.SelectSingleNode(m_strNOD_MESSAGE).InnerText
        GetTakeControlReply = rtn
    End Function
#End Region

#Region "RemoteAccessAuthorization"
    ''' <summary>
    ''' The station name is the only payload. It is sent exactly as given, with no check for empty
    ''' text.
    ''' </summary>
    Friend Shared Function CreateRemoteAccessAuthorizationRequest(ByVal strStationName As String) As String
        Dim doc As New System.Xml.XmlDocument
        Dim nnv As New NodeNameAndValueCollection
        nnv.Add("SN", strStationName)

        CreateRemoteAccessAuthorizationRequest = CreateXML(EventTypes.xoRemoteAccessAuthorizationRequest, nnv)
    End Function

    ''' <summary>
    ''' Fills only the station name. A message without an SN element throws NullReferenceException
    ''' rather than returning an empty name.
    ''' </summary>
    Friend Shared Function GetRemoteAccessAuthorizationRequest(ByVal strMsg As String) As RemoteAccessAuthorizationRequest
        Dim nod As System.Xml.XmlNode
        nod = GetTopNode(strMsg)

        Dim rtn As RemoteAccessAuthorizationRequest
        rtn.strStationName = nod.SelectSingleNode(("SN")).InnerText
        GetRemoteAccessAuthorizationRequest = rtn
    End Function

    ''' <summary>
    ''' Same shape as CreateTakeControlReply. Only the EventTypes value passed to CreateXML differs,
    ''' so the two replies are told apart by their event type, not by their content.
    ''' </summary>
    Friend Shared Function CreateRemoteAccessAuthorizationReply(ByVal blnSuccess As Boolean, ByVal strMsg As String) As String
        Dim doc As New System.Xml.XmlDocument
        Dim nnv As New NodeNameAndValueCollection
        nnv.Add(("SU"), blnSuccess.ToString)
        nnv.Add(m_strNOD_MESSAGE, strMsg)

        CreateRemoteAccessAuthorizationReply = CreateXML(EventTypes.xoRemoteAccessAuthorizationReply, nnv)
    End Function

    ''' <summary>
    ''' Reads SU and the message element exactly as GetTakeControlReply does, and fails the same way
    ''' on a missing element or non-Boolean SU text.
    ''' </summary>
    Friend Shared Function GetRemoteAccessAuthorizationReply(ByVal strMsg As String) As RemoteAccessAuthorizationReply
        Dim nod As System.Xml.XmlNode
        nod = GetTopNode(strMsg)

        Dim rtn As RemoteAccessAuthorizationReply
        rtn.blnSuccess = CBool(nod.SelectSingleNode(("SU")).InnerText)
        rtn.strMsg = nod.SelectSingleNode(m_strNOD_MESSAGE).InnerText
        GetRemoteAccessAuthorizationReply = rtn
    End Function
#End Region

#Region "Engine"
    ''' <summary>
    ''' The reason travels as its underlying integer, not its member name. For example, a member
    ''' whose value is 2 is sent as "2", so both ends must share the same IOClosedByReasons
    ''' numbering.
    ''' </summary>
    Friend Shared Function CreateEngineStopRequest(ByVal enmReason As MessageTranslator.IOClosedByReasons) As String
        Dim doc As New System.Xml.XmlDocument
        Dim nnv As New NodeNameAndValueCollection
        nnv.Add(("RE"), CInt(enmReason).ToString)

        CreateEngineStopRequest = CreateXML(EventTypes.xoEngineStopRequest, nnv)
    End Function

    Friend Shared Function GetEngineStopRequest(ByVal strMsg As String) As EngineStopRequest
        Dim nod As System.Xml.XmlNode
        nod = GetTopNode(strMsg)

        Dim rtn As EngineStopRequest
        ' Option Strict Off lets the Integer from CInt go straight into the enum field without
        ' CType. A number that matches no member is stored unchanged rather than rejected.
        rtn.enmReason = CInt(nod.SelectSingleNode(("RE")).InnerText)
        GetEngineStopRequest = rtn
    End Function

    ''' <summary>
    ''' Carries two independent flags, SU and JR, each as "True"/"False" text, followed by the
    ''' free-text message.
    ''' </summary>
    Friend Shared Function CreateEngineStopReply(ByVal blnSuccess As Boolean, ByVal blnJobsRunning As Boolean, _
                                                 ByVal strMsg As String) As String
        Dim doc As New System.Xml.XmlDocument
        Dim nnv As New NodeNameAndValueCollection
        nnv.Add(("SU"), blnSuccess.ToString)
        nnv.Add(("JR"), blnJobsRunning.ToString)
        nnv.Add(m_strNOD_MESSAGE, strMsg)

        CreateEngineStopReply = CreateXML(EventTypes.xoEngineStopReply, nnv)
    End Function

    ''' <summary>
    ''' All three elements are required. A reply without JR throws NullReferenceException even when
    ''' SU and the message are present.
    ''' </summary>
    Friend Shared Function GetEngineStopReply(ByVal strMsg As String) As EngineStopReply
        Dim nod As System.Xml.XmlNode
        nod = GetTopNode(strMsg)

        Dim rtn As EngineStopReply
        rtn.blnSuccess = CBool(nod.SelectSingleNode(("SU")).InnerText)
        rtn.blnJobsRunning = CBool(nod.SelectSingleNode(("JR")).InnerText)
        rtn.strMsg = nod.SelectSingleNode(m_strNOD_MESSAGE).InnerText
        GetEngineStopReply = rtn
    End Function
#End Region

#Region "Drives"
    ''' <summary>
    ''' The request has no payload: the empty collection still produces a message that its event
    ''' type alone identifies.
    ''' </summary>
    Friend Shared Function CreateGetDrivesRequest() As String
        Dim doc As New System.Xml.XmlDocument
        Dim nnv As New NodeNameAndValueCollection

        CreateGetDrivesRequest = CreateXML(EventTypes.xoDrivesRequest, nnv)

    End Function

    ''' <summary>
    ''' Returns an empty string whatever the message holds. GetTopNode is still called, so the input
    ''' is parsed even though nothing is read from it.
    ''' </summary>
    Friend Shared Function GetGetDrivesRequest(ByVal strMsg As String) As String
        Dim nod As System.Xml.XmlNode
        nod = GetTopNode(strMsg)
        GetGetDrivesRequest = ""
    End Function

    ''' <summary>
    ''' The parent folder goes under PA as raw text, so the receiver sees exactly the caller's
    ''' separators and letter case.
    ''' </summary>
    Friend Shared Function CreateSubFoldersAndFilesRequest(ByVal strParentFolder As String) As String
        Dim doc As New System.Xml.XmlDocument
        Dim nnv As New NodeNameAndValueCollection
        nnv.Add("PA", strParentFolder)

        CreateSubFoldersAndFilesRequest = CreateXML(EventTypes.xoGetSubFolderAndFilesRequest, nnv)

    End Function

    ''' <summary>
    ''' Returns the PA text directly instead of a structure. A missing PA element throws
    ''' NullReferenceException.
    ''' </summary>
    Friend Shared Function GetSubFoldersAndFilesRequest(ByVal strMsg As String) As String
        Dim nod As System.Xml.XmlNode
        nod = GetTopNode(strMsg)
        GetSubFoldersAndFilesRequest = nod.SelectSingleNode("PA").InnerText
    End Function

    ''' <summary>
    ''' Builds the XML by hand rather than through CreateXML. The root element named by m_strNOD_UP
    ''' gets a T attribute, and its single SUBS child holds one S element per entry, with every
    ''' entry field stored as an attribute.
    ''' </summary>
    Friend Shared Function CreateSubFolderAndFileReply(ByVal stcFAFI() As MessageTranslator.FolderAndFileInfo) As String
        Dim doc As New System.Xml.XmlDocument
        Dim nodAttrib As System.Xml.XmlAttribute
        Dim nodNode As System.Xml.XmlNode
        Dim nodUPNode As System.Xml.XmlNode
        Dim strXMLOut As String

        nodUPNode = doc.CreateElement(m_strNOD_UP)
        nodNode = doc.CreateElement("SUBS")

        'change for downlevel option
        nodAttrib = doc.CreateAttribute("T")
        ' The T value is written here as a literal, not taken from EventTypes, so it has to match
        ' whatever value receivers of this reply check for.
        nodAttrib.Value = CStr(805)
        nodUPNode.Attributes.Append(nodAttrib)

        Dim nodFAFInfo As Xml.XmlNode

        ' Each S element gets IF, IH and IS as Boolean text, LW as a Windows file time and PA as
        ' the path. An empty array yields an empty SUBS element, which GetSubFolderAndFileReply
        ' turns back into an empty array.
        For Each stcFAF As MessageTranslator.FolderAndFileInfo In stcFAFI
            nodFAFInfo = doc.CreateElement("S")
            nodAttrib = doc.CreateAttribute("IF")
            nodAttrib.Value = stcFAF.blnIsFile.ToString
            nodFAFInfo.Attributes.Append(nodAttrib)
            nodAttrib = doc.CreateAttribute("IH")
            nodAttrib.Value = stcFAF.blnIsHidden.ToString
            nodFAFInfo.Attributes.Append(nodAttrib)
            nodAttrib = doc.CreateAttribute("IS")
            nodAttrib.Value = stcFAF.blnIsSystem.ToString
            nodFAFInfo.Attributes.Append(nodAttrib)
            nodAttrib = doc.CreateAttribute("LW")
            ' ToFileTime converts the local date to UTC and counts 100-nanosecond intervals from
            ' the Windows file-time epoch. This produces culture-neutral digits, but a date before
            ' that epoch makes it throw ArgumentOutOfRangeException.
            nodAttrib.Value = stcFAF.dteLastWrite.ToFileTime.ToString
            nodFAFInfo.Attributes.Append(nodAttrib)
            nodAttrib = doc.CreateAttribute("PA")
            nodAttrib.Value = stcFAF.strPath
            nodFAFInfo.Attributes.Append(nodAttrib)
            nodNode.AppendChild(nodFAFInfo)
        Next stcFAF

        nodUPNode.AppendChild(nodNode)
        doc.AppendChild(nodUPNode)

        ' No XML declaration is added, so OuterXml holds just the root element and its children.
        strXMLOut = doc.OuterXml.ToString

        Return strXMLOut
    End Function

    ''' <summary>
    ''' Rebuilds the entry array from the S elements under SUBS. Entries keep the same order as in
    ''' the message.
    ''' </summary>
    Friend Shared Function GetSubFolderAndFileReply(ByVal strMsg As String) As MessageTranslator.FolderAndFileInfo()
        Dim nod As System.Xml.XmlNode
        Dim nodSub As System.Xml.XmlNode
        nod = GetTopNode(strMsg)
        ' The upper bound is ChildNodes.Count - 1, so an empty SUBS gives stcFAFI(-1), a
        ' zero-length array, not an error. The count includes child nodes of every kind, so it
        ' matches the entries only while SUBS holds nothing but S elements, as
        ' CreateSubFolderAndFileReply writes it.
        Dim stcFAFI(nod.SelectSingleNode("SUBS").ChildNodes.Count - 1) As MessageTranslator.FolderAndFileInfo
        Dim i As Integer

        i = 0
        For Each nodSub In nod.SelectSingleNode("SUBS").ChildNodes
            ' GetNamedItem returns Nothing for an absent attribute, so a missing IF, IH, IS, PA or
            ' LW throws NullReferenceException here.
            stcFAFI(i).blnIsFile = CBool(nodSub.Attributes.GetNamedItem("IF").Value)
            stcFAFI(i).blnIsHidden = CBool(nodSub.Attributes.GetNamedItem("IH").Value)
            stcFAFI(i).blnIsSystem = CBool(nodSub.Attributes.GetNamedItem("IS").Value)
            stcFAFI(i).strPath = nodSub.Attributes.GetNamedItem("PA").Value
            ' LW is normally the file-time integer, which FromFileTime turns back into local time.
            ' Non-numeric text instead goes through CDate, parsed under the current culture, so an
            ' older text-formatted date is still accepted.
            If IsNumeric(nodSub.Attributes.GetNamedItem("LW").Value) Then
                stcFAFI(i).dteLastWrite = Date.FromFileTime(CLng(nodSub.Attributes.GetNamedItem("LW").Value))
            Else
                stcFAFI(i).dteLastWrite = CDate(nodSub.Attributes.GetNamedItem("LW").Value)
            End If
            ' The counter provides the array slot, because For Each over ChildNodes gives no
            ' index.
            i += 1
        Next nodSub

        GetSubFolderAndFileReply = stcFAFI
    End Function

    ''' <summary>
    ''' Hand-built like the folder reply. The root has a T attribute, then comes an empty
    ''' function-id element, then DVS with one D element per drive carrying SI and PA attributes.
    ''' </summary>
    Friend Shared Function CreateGetDrivesReply(ByVal stcDI() As MessageTranslator.DriveInfo) As String
        Dim doc As New System.Xml.XmlDocument
        Dim nodAttrib As System.Xml.XmlAttribute
        Dim nodNode As System.Xml.XmlNode
        Dim nodFID As System.Xml.XmlNode
        Dim nodUPNode As System.Xml.XmlNode
        Dim strXMLOut As String

        nodUPNode = doc.CreateElement(m_strNOD_UP)
        nodFID = doc.CreateElement(m_strNOD_FUN_ID)
        nodNode = doc.CreateElement("DVS")

        'change for downlevel option
        nodAttrib = doc.CreateAttribute("T")
        ' Another literal T value. It must match what receivers of the drives reply expect, just
        ' as 805 does for the folder reply.
        nodAttrib.Value = CStr(803)
        nodUPNode.Attributes.Append(nodAttrib)

        ' The function-id element is written with empty text and appended before DVS.
        ' GetGetDrivesReply looks up DVS by name and never reads this element, so its position
        ' does not affect that reader.
        nodFID.InnerText = ""
        Dim nodDriveInfo As Xml.XmlNode

        For Each stcD As MessageTranslator.DriveInfo In stcDI
            nodDriveInfo = doc.CreateElement("D")
            nodAttrib = doc.CreateAttribute("SI")
            ' The size is written as the decimal digits of a Long and read back with CLng, so
            ' drives larger than Integer range round-trip intact.
            nodAttrib.Value = stcD.lngSize.ToString
            nodDriveInfo.Attributes.Append(nodAttrib)
            nodAttrib = doc.CreateAttribute("PA")
            nodAttrib.Value = stcD.strPath
            nodDriveInfo.Attributes.Append(nodAttrib)
            nodNode.AppendChild(nodDriveInfo)
        Next stcD

        nodUPNode.AppendChild(nodFID)
        nodUPNode.AppendChild(nodNode)
        doc.AppendChild(nodUPNode)

        strXMLOut = doc.OuterXml.ToString

        Return strXMLOut
    End Function

    ''' <summary>
    ''' Uses the same sizing as GetSubFolderAndFileReply. An empty DVS yields a zero-length array,
    ''' and a message without DVS throws NullReferenceException on the first lookup.
    ''' </summary>
    Friend Shared Function GetGetDrivesReply(ByVal strMsg As String) As MessageTranslator.DriveInfo()
        Dim nod As System.Xml.XmlNode
        Dim nodSub As Xml.XmlNode

        nod = GetTopNode(strMsg)
        Dim stcDI(nod.SelectSingleNode("DVS").ChildNodes.Count - 1) As MessageTranslator.DriveInfo
        Dim i As Integer

        i = 0
        For Each nodSub In nod.SelectSingleNode("DVS").ChildNodes
            ' CLng throws InvalidCastException when the SI text is not numeric.
            stcDI(i).lngSize = CLng(nodSub.Attributes.GetNamedItem("SI").Value)
            stcDI(i).strPath = nodSub.Attributes.GetNamedItem("PA").Value
            i += 1
        Next nodSub

        GetGetDrivesReply = stcDI
    End Function
#End Region

#Region "Paths"
    ''' <summary>
    ''' The path is the only payload, sent as raw text under PA.
    ''' </summary>
    Friend Shared Function CreatePathExistsRequest(ByVal strPath As String) As String
        Dim doc As New System.Xml.XmlDocument
        Dim nnv As New NodeNameAndValueCollection
        nnv.Add("PA", strPath)

        CreatePathExistsRequest = CreateXML(EventTypes.xoPathExistsRequest, nnv)

    End Function

    ''' <summary>
    ''' Returns the PA text. A missing element throws rather than returning an empty path.
    ''' </summary>
    Friend Shared Function GetPathExistsRequest(ByVal strMsg As String) As String
        Dim nod As System.Xml.XmlNode
        nod = GetTopNode(strMsg)
        GetPathExistsRequest = nod.SelectSingleNode("PA").InnerText
    End Function

    ''' <summary>
    ''' The reply carries the path back beside EX, so each reply identifies which path it answers
    ''' without reference to the request.
    ''' </summary>
    Friend Shared Function CreatePathExistsReply(ByVal blnExists As Boolean, ByVal strPath As String) As String
        Dim doc As New System.Xml.XmlDocument
        Dim nnv As New NodeNameAndValueCollection
        nnv.Add("EX", blnExists.ToString)
        nnv.Add("PA", strPath)

        CreatePathExistsReply = CreateXML(EventTypes.xoPathExistsReply, nnv)

    End Function

    ''' <summary>
    ''' EX must be Boolean text for CBool. The path comes back exactly as the sender wrote it.
    ''' </summary>
    Friend Shared Function GetPathExistsReply(ByVal strMsg As String) As xoPathExistsReply
        Dim nod As System.Xml.XmlNode
        nod = GetTopNode(strMsg)
        Dim stc As MessageTranslator.xoPathExistsReply
        stc.blnExists = CBool(nod.SelectSingleNode("EX").InnerText)
        stc.strPath = nod.SelectSingleNode("PA").InnerText
        GetPathExistsReply = stc

    End Function

    ''' <summary>
    ''' Same single-element layout as the path-exists request, differing only in event type.
    ''' </summary>
    Friend Shared Function CreateGetFolderSizeRequest(ByVal strPath As String) As String
        Dim nnv As New NodeNameAndValueCollection
        nnv.Add("PA", strPath)

        CreateGetFolderSizeRequest = CreateXML(EventTypes.xoGetFolderSizeRequest, nnv)
    End Function

    ''' <summary>
    ''' Reads PA in one expression. Any missing node throws NullReferenceException at the InnerText
    ''' access.
    ''' </summary>
    Friend Shared Function GetGetFolderSizeRequest(ByVal strMsg As String) As String
        GetGetFolderSizeRequest = GetTopNode(strMsg).SelectSingleNode("PA").InnerText
    End Function

    ''' <summary>
    ''' The folder's size in bytes (SI) and the number of files under it (NF), with its path (PA).
    ''' </summary>
    Friend Shared Function CreateGetFolderSizeReply(ByVal strPath As String, ByVal lngSize As Long, ByVal lngNumberOfFiles As Long) As String
        ' GetGetFolderSizeReply looks up each element by name, so the order of these Add calls
        ' does not matter to it.
        Dim nnv As New NodeNameAndValueCollection
        nnv.Add("PA", strPath)
        nnv.Add("SI", lngSize.ToString)
        nnv.Add("NF", lngNumberOfFiles.ToString)

        CreateGetFolderSizeReply = CreateXML(EventTypes.xoGetFolderSizeReply, nnv)
    End Function

    ''' <summary>
    ''' Reads back the path and both Long counts. CLng throws on non-numeric SI or NF text.
    ''' </summary>
    Friend Shared Function GetGetFolderSizeReply(ByVal strMsg As String) As xoGetFolderSizeReply
        Dim nod As System.Xml.XmlNode = GetTopNode(strMsg)
        Dim stc As MessageTranslator.xoGetFolderSizeReply
        stc.strPath = nod.SelectSingleNode("PA").InnerText
        stc.lngSize = CLng(nod.SelectSingleNode("SI").InnerText)
        stc.lngNumberOfFiles = CLng(nod.SelectSingleNode("NF").InnerText)
        GetGetFolderSizeReply = stc
    End Function

    ''' <summary>
    ''' Same layout as the folder-size request, with its own event type.
    ''' </summary>
    Friend Shared Function CreateGetFileSizeRequest(ByVal strPath As String) As String
        Dim nnv As New NodeNameAndValueCollection
        nnv.Add("PA", strPath)

        CreateGetFileSizeRequest = CreateXML(EventTypes.xoGetFileSizeRequest, nnv)
    End Function

    ''' <summary>
    ''' Returns the PA text. A missing element throws.
    ''' </summary>
    Friend Shared Function GetGetFileSizeRequest(ByVal strMsg As String) As String
        GetGetFileSizeRequest = GetTopNode(strMsg).SelectSingleNode("PA").InnerText
    End Function

    ''' <summary>
    ''' Like the folder-size reply but without NF: only the path and its size in bytes.
    ''' </summary>
    Friend Shared Function CreateGetFileSizeReply(ByVal strPath As String, ByVal lngSize As Long) As String
        Dim nnv As New NodeNameAndValueCollection
        nnv.Add("PA", strPath)
        nnv.Add("SI", lngSize.ToString)

        CreateGetFileSizeReply = CreateXML(EventTypes.xoGetFileSizeReply, nnv)
    End Function

    ''' <summary>
    ''' CLng on SI throws for non-numeric text. The path is returned as sent.
    ''' </summary>
    Friend Shared Function GetGetFileSizeReply(ByVal strMsg As String) As xoGetFileSizeReply
        Dim nod As System.Xml.XmlNode = GetTopNode(strMsg)
        Dim stc As MessageTranslator.xoGetFileSizeReply
        stc.strPath = nod.SelectSingleNode("PA").InnerText
        stc.lngSize = CLng(nod.SelectSingleNode("SI").InnerText)
        GetGetFileSizeReply = stc
    End Function
#End Region

#Region "Job Notifications"

    ''' <summary>
    ''' The job name is the only payload.
    ''' </summary>
    Friend Shared Function CreateJobCurrentDisplayNotification(ByVal strJobName As String) As String
        Dim doc As New System.Xml.XmlDocument
        Dim nnv As New NodeNameAndValueCollection
        nnv.Add("JN", strJobName)

        CreateJobCurrentDisplayNotification = CreateXML(EventTypes.jbCurrentDisplayNotification, nnv)

    End Function

    ''' <summary>
    ''' Returns just the job name as a string instead of a structure.
    ''' </summary>
    Friend Shared Function GetJobCurrentDisplayNotification(ByVal strMsg As String) As String
        Dim nod As System.Xml.XmlNode
        nod = GetTopNode(strMsg)
        GetJobCurrentDisplayNotification = nod.SelectSingleNode("JN").InnerText

    End Function

#End Region

#Region "Job State Changed Notifications"

    ''' <summary>
    ''' The status text travels in the element named by m_strNOD_START_TIME, not a status-specific
    ''' name. GetJobStateChangedNotification reads the same constant, so the two must change
    ''' together.
    ''' </summary>
    Friend Shared Function CreateJobStateChangedNotification(ByVal strJobName As String, ByVal strStatus As String) As String
        Dim doc As New System.Xml.XmlDocument
        Dim nnv As New NodeNameAndValueCollection
        nnv.Add(m_strNOD_START_TIME, strStatus)
        nnv.Add("JN", strJobName)

        CreateJobStateChangedNotification = CreateXML(EventTypes.jbStateChangedNotification, nnv)

    End Function

    ''' <summary>
    ''' Reads status and job name by node name, so the order of the Add calls in the Create function
    ''' does not matter.
    ''' </summary>
    Friend Shared Function GetJobStateChangedNotification(ByVal strMsg As String) As MessageTranslator.jbStateUpdateNotification
        Dim nod As System.Xml.XmlNode
        nod = GetTopNode(strMsg)
        Dim stc As MessageTranslator.jbStateUpdateNotification
        stc.Status = nod.SelectSingleNode(m_strNOD_START_TIME).InnerText
        stc.JobName = nod.SelectSingleNode("JN").InnerText
        GetJobStateChangedNotification = stc

    End Function
#End Region

#Region "Job Started Notifications"

    ''' <summary>
    ''' The start time goes out as a file time under STT. The backup record ID goes under the
    ''' element named by m_strNOD_OPERATION_ID, the job type as integer text under JT, and the
    ''' verify flag as Boolean text under VE.
    ''' </summary>
    Friend Shared Function CreateJobStartedNotification(ByVal strJobName As String, ByVal dteStartTime As Date, _
                                                        ByVal strDestination As String, ByVal intBackupRecordID As Integer, _
                                                        ByVal intJobType As Integer, ByVal blnVerifyOn As Boolean) As String
        Dim doc As New System.Xml.XmlDocument
        Dim nnv As New NodeNameAndValueCollection
        nnv.Add(("JN"), strJobName)
        nnv.Add(("STT"), dteStartTime.ToFileTime.ToString)
        nnv.Add(("DES"), strDestination)
        nnv.Add(m_strNOD_OPERATION_ID, intBackupRecordID.ToString)
        nnv.Add(("JT"), intJobType.ToString)
        nnv.Add(("VE"), blnVerifyOn.ToString)

        CreateJobStartedNotification = CreateXML(EventTypes.jbStartedNotification, nnv)

    End Function

    ''' <summary>
    ''' Fills the started-notification structure. Every one of the six elements must be present, or
    ''' the InnerText access throws NullReferenceException.
    ''' </summary>
    Friend Shared Function GetJobStartedNotification(ByVal strMsg As String) As MessageTranslator.jbJobStartedNotification
        Dim nod As System.Xml.XmlNode
        nod = GetTopNode(strMsg)
        Dim stc As MessageTranslator.jbJobStartedNotification
        stc.Destination = nod.SelectSingleNode(("DES")).InnerText
        stc.JobName = nod.SelectSingleNode(("JN")).InnerText

        ' Uses the same fallback as LW: numeric text is a file time converted to local time, and
        ' anything else is parsed by CDate under the current culture.
        If IsNumeric(nod.SelectSingleNode(("STT")).InnerText) Then
            stc.StartTime = Date.FromFileTime(CLng(nod.SelectSingleNode(("STT")).InnerText))
        Else
            stc.StartTime = CDate(nod.SelectSingleNode(("STT")).InnerText)
        End If

        ' CInt throws InvalidCastException on non-numeric text in the operation-ID or job-type
        ' element.
        stc.OperationID = CInt(nod.SelectSingleNode(m_strNOD_OPERATION_ID).InnerText)
        stc.JobType = CInt(nod.SelectSingleNode("JT").InnerText)
        stc.VerifyOn = CBool(nod.SelectSingleNode(("VE")).InnerText)
        GetJobStartedNotification = stc

    End Function
#End Region

#Region "Job Pause Request"
    ''' <summary>
    ''' The pause request carries only the job name under JN.
    ''' </summary>
    Friend Shared Function CreateJobPauseRequest(ByVal strJobName As String) As String
        Dim doc As New System.Xml.XmlDocument
        Dim nnv As New NodeNameAndValueCollection
        nnv.Add(("JN"), strJobName)

        CreateJobPauseRequest = CreateXML(EventTypes.jbPauseRequest, nnv)

    End Function

    ''' <summary>
    ''' Wraps the job name in the pause-request structure, which has no other field set here.
    ''' </summary>
    Friend Shared Function GetJobPauseRequest(ByVal strMsg As String) As MessageTranslator.jbJobPauseRequest
        Dim nod As System.Xml.XmlNode
        nod = GetTopNode(strMsg)
        Dim stc As MessageTranslator.jbJobPauseRequest
        stc.JobName = nod.SelectSingleNode(("JN")).InnerText
        GetJobPauseRequest = stc

    End Function
#End Region

#Region "Job Resume Request"
    ''' <summary>
    ''' Same single-field layout as the pause request. Only the event type tells them apart.
    ''' </summary>
    Friend Shared Function CreateJobResumeRequest(ByVal strJobName As String) As String
        Dim doc As New System.Xml.XmlDocument
        Dim nnv As New NodeNameAndValueCollection
        nnv.Add(("JN"), strJobName)

        CreateJobResumeRequest = CreateXML(EventTypes.jbResumeRequest, nnv)

    End Function

    ''' <summary>
    ''' Same parsing as GetJobPauseRequest, returning the resume structure.
    ''' </summary>
    Friend Shared Function GetJobResumeRequest(ByVal strMsg As String) As MessageTranslator.jbJobResumeRequest
        Dim nod As System.Xml.XmlNode
        nod = GetTopNode(strMsg)
        Dim stc As MessageTranslator.jbJobResumeRequest
        stc.JobName = nod.SelectSingleNode(("JN")).InnerText
        GetJobResumeRequest = stc

    End Function
#End Region

#Region "Job Stop Request"
    ''' <summary>
    ''' Same single-field layout again, distinguished only by jbStopRequest.
    ''' </summary>
    Friend Shared Function CreateJobStopRequest(ByVal strJobName As String) As String
        Dim doc As New System.Xml.XmlDocument
        Dim nnv As New NodeNameAndValueCollection
        nnv.Add(("JN"), strJobName)

        CreateJobStopRequest = CreateXML(EventTypes.jbStopRequest, nnv)

    End Function

    ''' <summary>
    ''' Same parsing as the pause and resume requests, returning the stop structure.
    ''' </summary>
    Friend Shared Function GetJobStopRequest(ByVal strMsg As String) As MessageTranslator.jbJobStopRequest
        Dim nod As System.Xml.XmlNode
        nod = GetTopNode(strMsg)
        Dim stc As MessageTranslator.jbJobStopRequest
        stc.JobName = nod.SelectSingleNode(("JN")).InnerText
        GetJobStopRequest = stc

    End Function
#End Region


#Region "Job Completed Notification"

    ''' <summary>
    ''' Sends the final counters, an end time as a file time under DTT, and a PC percentage computed
    ''' here from the two byte totals. This PC never adds a verification term.
    ''' </summary>
    Friend Shared Function CreateJobCompletedNotification(ByVal strJobName As String, _
                ByVal dteEndTime As Date, ByVal intTotalFilesProcessed As Integer, ByVal intTotalFilesSkipped As Integer, _
                ByVal intTotalErrors As Integer, ByVal lngTotalProcessedBytes As Long, _
                ByVal lngTotalBytesToProcess As Long, ByVal intFilesLeftToProcess As Integer) As String
        Dim doc As New System.Xml.XmlDocument
        Dim nnv As New NodeNameAndValueCollection
        nnv.Add(("JN"), strJobName)
        nnv.Add(("DTT"), dteEndTime.ToFileTime.ToString)
        nnv.Add(("TFP"), intTotalFilesProcessed.ToString)
        nnv.Add(("TFS"), intTotalFilesSkipped.ToString)
        nnv.Add(("TE"), intTotalErrors.ToString)
        nnv.Add(("TPB"), lngTotalProcessedBytes.ToString)
        nnv.Add(("TBP"), lngTotalBytesToProcess.ToString)
        nnv.Add(("FL"), intFilesLeftToProcess.ToString)

        Dim intPercentCompleted As Integer

        intPercentCompleted = 0
        ' When the total is zero, the guard avoids a Double division by zero, whose Infinity would
        ' make CInt throw OverflowException. "/" yields a Double and CInt rounds halves to even:
        ' 750 of 1000 gives 75, 1 of 8 gives 12.5 and so 12, 3 of 8 gives 37.5 and so 38. The
        ' result is not clamped, so processed bytes above the total give more than 100.
        If (lngTotalBytesToProcess = 0) Or (lngTotalProcessedBytes = 0) Then
            intPercentCompleted = 0
        Else
            intPercentCompleted = CInt(lngTotalProcessedBytes / lngTotalBytesToProcess * 100)
        End If
        nnv.Add("PC", intPercentCompleted.ToString)

        CreateJobCompletedNotification = CreateXML(EventTypes.jbCompletedNotification, nnv)

    End Function

    ''' <summary>
    ''' Reads the end time, all counters and PC back by node name. Any missing element throws
    ''' NullReferenceException.
    ''' </summary>
    Friend Shared Function GetJobCompletedNotification(ByVal strMsg As String) As MessageTranslator.jbJobCompletedNotification
        Dim nod As System.Xml.XmlNode
        nod = GetTopNode(strMsg)
        Dim stc As jbJobCompletedNotification
        stc.JobName = nod.SelectSingleNode(("JN")).InnerText

        ' Uses the same file-time-or-CDate fallback as the start time.
        If IsNumeric(nod.SelectSingleNode(("DTT")).InnerText) Then
            stc.EndTime = Date.FromFileTime(CLng(nod.SelectSingleNode(("DTT")).InnerText))
        Else
            stc.EndTime = CDate(nod.SelectSingleNode(("DTT")).InnerText)
        End If

        stc.intTotalFilesProcessed = CInt(nod.SelectSingleNode(("TFP")).InnerText)
        stc.intTotalFilesSkipped = CInt(nod.SelectSingleNode(("TFS")).InnerText)
        stc.intTotalErrors = CInt(nod.SelectSingleNode(("TE")).InnerText)
        stc.intFilesLeftToProcess = CInt(nod.SelectSingleNode(("FL")).InnerText)
        stc.lngBytesProcessed = CLng(nod.SelectSingleNode(("TPB")).InnerText)
        stc.lngTotalBytesToProcess = CLng(nod.SelectSingleNode(("TBP")).InnerText)
        ' PC is read as sent rather than recomputed from TPB and TBP, so the receiver shows the
        ' sender's rounding.
        stc.intPercentCompleted = CInt(nod.SelectSingleNode("PC").InnerText)
        GetJobCompletedNotification = stc
    End Function

#End Region

#Region "Job File PreProcess Notification"

    ''' <summary>
    ''' Sends the job name, the file about to be processed and its size in bytes as Long text.
    ''' </summary>
    Friend Shared Function CreateJobFilePreProcessNotification(ByVal strJobName As String, ByVal strFileToProcess As String, _
                                                               ByVal lngFileSize As Long) As String
        Dim doc As New System.Xml.XmlDocument
        Dim nnv As New NodeNameAndValueCollection
        nnv.Add(("JN"), strJobName)
        nnv.Add(("FTP"), strFileToProcess)
        nnv.Add("FSI", lngFileSize.ToString)

        CreateJobFilePreProcessNotification = CreateXML(EventTypes.jbFilePreProcessNotification, nnv)

    End Function

    ''' <summary>
    ''' CLng on FSI throws for non-numeric text. The file path is returned exactly as sent.
    ''' </summary>
    Friend Shared Function GetJobFilePreProcessNotification(ByVal strMsg As String) As MessageTranslator.jbJobPreProcessNotification
        Dim nod As System.Xml.XmlNode
        nod = GetTopNode(strMsg)
        Dim stc As MessageTranslator.jbJobPreProcessNotification
        stc.JobName = nod.SelectSingleNode(("JN")).InnerText
        stc.strFileToProcess = nod.SelectSingleNode(("FTP")).InnerText
        stc.lngFileSize = CLng(nod.SelectSingleNode("FSI").InnerText)
        GetJobFilePreProcessNotification = stc
    End Function

#End Region

#Region "Job File Processed Notifications"

    ''' <summary>
    ''' The verify flag is never written as its own element. It only changes how PC is computed, so
    ''' GetJobFileProcessedNotification cannot tell whether verification was on.
    ''' </summary>
    Friend Shared Function CreateJobFileProcessedNotification(ByVal strJobName As String, _
                               ByVal intTotalFilesProcessed As Integer, ByVal intTotalFilesSkipped As Integer, _
                               ByVal intTotalErrors As Integer, ByVal lngTotalProcessedBytes As Long, _
                               ByVal lngTotalBytesToProcess As Long, ByVal intFilesLeftToProcess As Integer, _
                               ByVal lngEstimatedSecondsRemaining As Long, ByVal lngTransferRate As Long, _
                               ByVal lngCurrentTransferRate As Long, ByVal intFilesVerified As Integer, _
                               ByVal intFileVerificationsFailed As Integer, ByVal lngBytesVerified As Long, _
                               ByVal blnVerifyOn As Boolean, ByVal decCompressionRatio As Decimal, _
                               ByVal intDatabasesProcessed As Integer, ByVal intExchangeServersProcessed As Integer) As String
        Dim doc As New System.Xml.XmlDocument
        Dim nnv As New NodeNameAndValueCollection
        nnv.Add(("JN"), strJobName)
        nnv.Add(("TFP"), intTotalFilesProcessed.ToString)
        nnv.Add(("TFS"), intTotalFilesSkipped.ToString)
        nnv.Add(("TE"), intTotalErrors.ToString)
        nnv.Add(("TPB"), lngTotalProcessedBytes.ToString)
        nnv.Add(("TBP"), lngTotalBytesToProcess.ToString)
        nnv.Add(("FL"), intFilesLeftToProcess.ToString)
        nnv.Add(("EST"), lngEstimatedSecondsRemaining.ToString)
        nnv.Add(("TR"), lngTransferRate.ToString)
        nnv.Add(("CTR"), lngCurrentTransferRate.ToString)
        nnv.Add(("VS"), intFilesVerified.ToString)
        nnv.Add(("VF"), intFileVerificationsFailed.ToString)
        nnv.Add(("BV"), lngBytesVerified.ToString)
        ' Decimal.ToString uses the current culture's decimal separator, and CDec on the receiving
        ' side parses with its own current culture. Both ends need the same culture, or "1.5" and
        ' "1,5" will be read differently or throw.
        nnv.Add(("CR"), decCompressionRatio.ToString)
        nnv.Add(("DP"), intDatabasesProcessed.ToString)
        nnv.Add(("EXS"), intExchangeServersProcessed.ToString)

        Dim intPercentCompleted As Integer
        intPercentCompleted = 0
        If (lngTotalBytesToProcess = 0) Or (lngTotalProcessedBytes = 0) Then
            intPercentCompleted = 0
        Else
            ' With verification on, copying and verifying each count for half the scale. For
            ' example, with a total of 1000 bytes, 1000 processed and 500 verified, the result is
            ' 1500 / 2000 * 100 = 75. With verification off, the same figures give 100.
            If blnVerifyOn Then
                intPercentCompleted = CInt((lngTotalProcessedBytes + lngBytesVerified) / (lngTotalBytesToProcess * 2) * 100)
            Else
                intPercentCompleted = CInt(lngTotalProcessedBytes / lngTotalBytesToProcess * 100)
            End If
        End If
        nnv.Add(("PC"), intPercentCompleted.ToString)

        CreateJobFileProcessedNotification = CreateXML(EventTypes.jbFileProcessedNotification, nnv)

    End Function

    ''' <summary>
    ''' Reads every field written by CreateJobFileProcessedNotification by node name. A missing
    ''' element throws NullReferenceException, and non-numeric text makes CInt, CLng or CDec throw
    ''' InvalidCastException.
    ''' </summary>
    Friend Shared Function GetJobFileProcessedNotification(ByVal strMsg As String) As MessageTranslator.jbJobFileProcessedNotification
        Dim nod As System.Xml.XmlNode
        nod = GetTopNode(strMsg)
        Dim stc As MessageTranslator.jbJobFileProcessedNotification

        stc.JobName = nod.SelectSingleNode(("JN")).InnerText
        stc.intTotalFilesProcessed = CInt(nod.SelectSingleNode(("TFP")).InnerText)
        stc.intTotalFilesSkipped = CInt(nod.SelectSingleNode(("TFS")).InnerText)
        stc.intTotalErrors = CInt(nod.SelectSingleNode(("TE")).InnerText)
        stc.intFilesLeftToProcess = CInt(nod.SelectSingleNode(("FL")).InnerText)
        stc.lngBytesProcessed = CLng(nod.SelectSingleNode(("TPB")).InnerText)
        stc.lngTotalBytesToProcess = CLng(nod.SelectSingleNode(("TBP")).InnerText)
        stc.intPercentCompleted = CInt(nod.SelectSingleNode("PC").InnerText)
        stc.lngEstimatedSecondsRemaining = CLng(nod.SelectSingleNode(("EST")).InnerText)
        stc.lngTransferRate = CLng(nod.SelectSingleNode(("TR")).InnerText)
        stc.lngCurrentTransferRate = CLng(nod.SelectSingleNode(("CTR")).InnerText)
        stc.intFilesVerified = CInt(nod.SelectSingleNode(("VS")).InnerText)
        stc.intFileVerificationFailures = CInt(nod.SelectSingleNode(("VF")).InnerText)
        stc.lngBytesVerified = CLng(nod.SelectSingleNode(("BV")).InnerText)
        ' CDec parses under the current culture, matching Decimal.ToString on the sender only when
        ' both cultures agree.
        stc.decCompressionRatio = CDec(nod.SelectSingleNode(("CR")).InnerText)
        stc.intDatabasesProcessed = CInt(nod.SelectSingleNode(("DP")).InnerText)
        stc.intExchangeServersProcessed = CInt(nod.SelectSingleNode(("EXS")).InnerText)
        GetJobFileProcessedNotification = stc
    End Function

#End Region

#Region "Job All Stats"
    ''' <summary>
    ''' The stats request names the job under JN and nothing else.
    ''' </summary>
    Friend Shared Function CreateAllJobStatsRequest(ByVal strJobName As String) As String
        Dim doc As New System.Xml.XmlDocument
        Dim nnv As New NodeNameAndValueCollection
        nnv.Add(("JN"), strJobName)

        CreateAllJobStatsRequest = CreateXML(EventTypes.jbAllJobStatsRequest, nnv)
    End Function
    ''' <summary>
    ''' Returns the job name as a plain string.
    ''' </summary>
    Friend Shared Function GetAllJobStatsRequest(ByVal strMsg As String) As String
        Dim nod As System.Xml.XmlNode
        nod = GetTopNode(strMsg)
        GetAllJobStatsRequest = nod.SelectSingleNode("JN").InnerText
    End Function

    ''' <summary>
    ''' Mirrors CreateJobFileProcessedNotification field for field, including the verify-dependent
    ''' PC computation and the omission of a verify element. Only the event type differs, so either
    ''' message can be read with the same element names.
    ''' </summary>
    Friend Shared Function CreateAllJobStatsReply(ByVal strJobName As String, ByVal intTotalFilesProcessed As Integer, _
                               ByVal intTotalFilesSkipped As Integer, ByVal intTotalErrors As Integer, _
                               ByVal lngTotalProcessedBytes As Long, ByVal lngTotalBytesToProcess As Long, _
                               ByVal intFilesLeftToProcess As Integer, _
                               ByVal lngEstimatedSecondsRemaining As Long, ByVal lngTransferRate As Long, _
                               ByVal lngCurrentTransferRate As Long, ByVal intFilesVerified As Integer, _
                               ByVal intFileVerificationsFailed As Integer, ByVal lngBytesVerified As Long, _
                               ByVal blnVerifyOn As Boolean, ByVal decCompressionRatio As Decimal, _
                               ByVal intDatabasesProcessed As Integer, ByVal intExchangeServersProcessed As Integer) As String
        Dim doc As New System.Xml.XmlDocument
        Dim nnv As New NodeNameAndValueCollection
        nnv.Add(("JN"), strJobName)
        nnv.Add(("TFP"), intTotalFilesProcessed.ToString)
        nnv.Add(("TFS"), intTotalFilesSkipped.ToString)
        nnv.Add(("TE"), intTotalErrors.ToString)
        nnv.Add(("TPB"), lngTotalProcessedBytes.ToString)
        nnv.Add(("TBP"), lngTotalBytesToProcess.ToString)
        nnv.Add(("FL"), intFilesLeftToProcess.ToString)
        nnv.Add(("EST"), lngEstimatedSecondsRemaining.ToString)
        nnv.Add(("TR"), lngTransferRate.ToString)
        nnv.Add(("CTR"), lngCurrentTransferRate.ToString)
        nnv.Add(("VS"), intFilesVerified.ToString)
        nnv.Add(("VF"), intFileVerificationsFailed.ToString)
        nnv.Add(("BV"), lngBytesVerified.ToString)
        nnv.Add(("CR"), decCompressionRatio.ToString)
        nnv.Add(("DP"), intDatabasesProcessed.ToString)
        nnv.Add(("EXS"), intExchangeServersProcessed.ToString)

        Dim intPercentCompleted As Integer
        intPercentCompleted = 0
        ' Uses the same zero guard and the same rounding as the other PC calculations. For
        ' example, 250 of 1000 bytes with verification off gives 25.
        If (lngTotalBytesToProcess = 0) Or (lngTotalProcessedBytes = 0) Then
            intPercentCompleted = 0
        Else
            If blnVerifyOn Then
                ' With verification on, the same half-and-half weighting applies: 600 processed
                ' plus 0 verified out of 1000 gives 600 / 2000 * 100 = 30.
                intPercentCompleted = CInt((lngTotalProcessedBytes + lngBytesVerified) / (lngTotalBytesToProcess * 2) * 100)
            Else
                intPercentCompleted = CInt(lngTotalProcessedBytes / lngTotalBytesToProcess * 100)
            End If
        End If
        nnv.Add(("PC"), intPercentCompleted.ToString)

        CreateAllJobStatsReply = CreateXML(EventTypes.jbAllJobStatsReply, nnv)

    End Function
#End Region

End Class
End Namespace
