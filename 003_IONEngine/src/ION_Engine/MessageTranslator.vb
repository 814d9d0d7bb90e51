Imports System.Xml
Imports System.IO
Imports System.Xml.Serialization

Namespace ION_Engine
Partial Friend Class MessageTranslator

#Region "Declarations"

    Private Const m_strNOD_FUN_ID As String = "FID"
    Private Const m_strNOD_STATION_ID As String = "SID"
    Private Const m_strNOD_LICENSE_ID As String = "LID"
    Private Const m_strNOD_JOBID As String = "JID"
    Private Const m_strNOD_OPERATION_ID As String = "OID"
    Private Const m_strNOD_UNIQUE_ID As String = "UID"
    Private Const m_strNOD_UP As String = "UP"
    Private Const m_strNOD_TYPE As String = "T"
    Private Const m_strNOD_MESSAGE As String = "MSG"
    Private Const m_strNOD_START_TIME As String = "STA"
    Private Const m_strNOD_JOBS As String = "Jobs"
    Private Const m_strNOD_DATABASE As String = "DB"



    Private Const m_strNOD_END_TIME As String = "END"
    Private Const m_strNOD_FILE_NAME As String = "FNA"
    Private Const m_strNOD_VALID As String = "VAL"
    Private Const m_strNOD_NAME As String = "NAM"

    Private Const m_str4646_LANGUAGE_TAG_ENLGISH As String = "en-US"

#End Region

#Region "Helper Methods"




    ''' <summary>
    ''' Copies the node and all its descendants into a new XmlDocument as its root, then writes that
    ''' document to a new temp file and returns the path. ImportNode is required because a node that
    ''' belongs to another document cannot be appended directly. Passing True makes the copy deep.
    ''' The node must be valid as a document root, such as an element, or AppendChild throws.
    ''' GetTempFileName creates an empty file with a unique name, and Save overwrites it. Nothing
    ''' here deletes the file.
    ''' </summary>
    Private Shared Function SaveXMLtoTempFile(ByVal nodXML As XmlNode) As String

        Dim docTemp As XmlDocument
        Dim nodImport As XmlNode

        docTemp = New XmlDocument

        nodImport = docTemp.ImportNode(nodXML, True)

        docTemp.AppendChild(nodImport)

        Dim strTempFile As String
        strTempFile = IO.Path.GetTempFileName()

        docTemp.Save(strTempFile)

        Return strTempFile

    End Function

    ''' <summary>
    ''' Builds the shared envelope that every message uses. The root is UP, and its T attribute
    ''' holds the enum's integer value as text, so a type whose value is 7 gives &lt;UP T="7"&gt;.
    ''' Each name/value pair becomes one child element, in the order of the collection. InnerText
    ''' escapes markup, so a value such as "a&lt;b" is kept as text. Each name must be a valid XML
    ''' name, or CreateElement throws. An empty collection yields a root with no children. The
    ''' result has no XML declaration.
    ''' </summary>
    Private Shared Function CreateXML(ByVal enmMessageType As EventTypes, _
                                      ByVal colNodeInfo As NodeNameAndValueCollection _
                                      ) As String


        Dim docMessage As XmlDocument
        Dim attType As XmlAttribute
        Dim nodTop As XmlNode
        Dim nodNext As XmlNode
        Dim info As NodeNameAndValue

        docMessage = New XmlDocument()
        nodTop = docMessage.CreateElement(m_strNOD_UP)
        attType = docMessage.CreateAttribute(m_strNOD_TYPE)
        ' The enum goes out as its number, not its name. Renumbering EventTypes therefore changes
        ' how messages already built are read.
        attType.Value = CStr(CInt(enmMessageType))
        nodTop.Attributes.Append(attType)

        For Each info In colNodeInfo
            nodNext = docMessage.CreateElement(info.strNodeName)
            nodNext.InnerText = info.strNodeValue
            nodTop.AppendChild(nodNext)
        Next

        docMessage.AppendChild(nodTop)

        ' The reader side depends on this string having UP as its document element.
        Return docMessage.OuterXml.ToString

    End Function

    ''' <summary>
    ''' Parses the message and returns its root UP element. The XPath is relative to the document
    ''' node, so it matches only the root. Malformed text makes LoadXml throw. A root with another
    ''' name returns Nothing, so the caller's SelectSingleNode then throws NullReferenceException.
    ''' Every Get method relies on this helper and catches nothing, so DetermineMessageType is the
    ''' tolerant check to run before them.
    ''' </summary>
    Private Shared Function GetTopNode(ByVal strMsg As String) As XmlNode

        Dim docTemp As New XmlDocument
        docTemp.LoadXml(strMsg)
        Return docTemp.SelectSingleNode(m_strNOD_UP)

    End Function

    ''' <summary>
    ''' One shared instance serves all callers. Random is not thread-safe, so every call locks on
    ''' this object.
    ''' </summary>
    Private Shared ReadOnly m_rndTransmissionID As New Random()

    Friend Shared Function GetRandomTransmissionID() As Integer
        SyncLock m_rndTransmissionID
            ' The upper bound of Next is exclusive, so IDs run from 100000 to 999999999, which is
            ' six to nine digits. Values are random and can repeat.
            Return m_rndTransmissionID.Next(100000, 1000000000)
        End SyncLock
    End Function

    ''' <summary>
    ''' Classifies a message without throwing: any failure returns EventTypes.Invalid. Unparseable
    ''' text fails in the first Try. A root not named UP makes nodTop Nothing, so the third Try
    ''' fails on .Attributes. A missing T attribute makes GetNamedItem return Nothing, which also
    ''' fails there. Text that CInt cannot convert fails as well.
    ''' </summary>
    Friend Shared Function DetermineMessageType(ByVal strMsg As String) As EventTypes

        Dim docTemp As New XmlDocument()
        Dim nodTop As XmlNode
        Dim attrType As XmlAttribute
        Dim enmType As EventTypes

        Try
            docTemp.LoadXml(strMsg)
        Catch ex As Exception
            Return EventTypes.Invalid
        End Try

        Try
            nodTop = docTemp.SelectSingleNode(m_strNOD_UP)

        Catch ex As Exception
            Return EventTypes.Invalid
        End Try

        Try
            ' CInt rounds a decimal string instead of rejecting it, so T="2.6" gives 3. CType to
            ' an enum does not check the value, so T="9999" comes back as 9999 even if no member
            ' has that value.
            enmType = CType(CInt(nodTop.Attributes.GetNamedItem(m_strNOD_TYPE).Value), EventTypes)

        Catch ex As Exception
            Return EventTypes.Invalid

        End Try

        Return enmType


    End Function

#End Region

#Region "Stationinfo DB update notificiation message, (EventTypes.StationInfoUpdateNotification)"

    ''' <summary>
    ''' The payload is one VE element holding the version string. GetStationInfoUpdateNotitication
    ''' reads it back.
    ''' </summary>
    Friend Shared Function CreateStationInfoUpdateNotitication(ByVal strVersion As String) As String
        Dim docMessage As New XmlDocument
        Dim dataNodes As New NodeNameAndValueCollection
        dataNodes.Add("VE", strVersion)
        Return CreateXML(EventTypes.StationInfoUpdateNotification, dataNodes)
    End Function

    Friend Shared Function GetStationInfoUpdateNotitication(ByVal strMsg As String) As StationInfoUpdate
        Dim nodTop As XmlNode = GetTopNode(strMsg)
        ' The field is set on the function's implicit return variable, which the function returns
        ' at End Function. A missing VE element throws NullReferenceException.
        GetStationInfoUpdateNotitication.strVersion = nodTop.SelectSingleNode("VE").InnerText
    End Function

#End Region

#Region "dbQuery Methods"

    ''' <summary>
    ''' The query, non-query and scalar requests all carry the same single SQL element and differ
    ''' only in T. GetExecuteSQLMessage therefore reads any of them, and the receiver must use
    ''' DetermineMessageType to tell which kind of execution is wanted.
    ''' </summary>
    Friend Shared Function CreateExecuteQueryMessage(ByVal strSQL As String) As String

        Dim docMessage As New XmlDocument
        Dim dataNodes As New NodeNameAndValueCollection
        dataNodes.Add("SQL", strSQL)
        Return CreateXML(EventTypes.dbQueryRequest, dataNodes)

    End Function

    Friend Shared Function CreateExecuteNonQueryMessage(ByVal strSQL As String) As String
        Dim docMessage As New XmlDocument
        Dim dataNodes As New NodeNameAndValueCollection
        dataNodes.Add("SQL", strSQL)
        Return CreateXML(EventTypes.dbNonQueryRequest, dataNodes)
    End Function

    Friend Shared Function CreateExecuteScalarMessage(ByVal strSQL As String) As String
        Dim docMessage As New XmlDocument
        Dim dataNodes As New NodeNameAndValueCollection
        dataNodes.Add("SQL", strSQL)
        Return CreateXML(EventTypes.dbScalarRequest, dataNodes)
    End Function

    ''' <summary>
    ''' Returns the unescaped text of SQL, whichever of the three request types carried it. A
    ''' message without SQL throws NullReferenceException.
    ''' </summary>
    Friend Shared Function GetExecuteSQLMessage(ByVal strMsg As String) As String
        Dim nodTop As XmlNode = GetTopNode(strMsg)
        Return nodTop.SelectSingleNode("SQL").InnerText
    End Function


#End Region

#Region " Data Access Object Database Methods"

    ''' <summary>
    ''' The reply is written as SUC, then DS (and DSQ when there is no data), then MSG.
    ''' Boolean.ToString writes "True" or "False", which CBool in GetQueryReply parses back. A
    ''' DataSet that is Nothing or has no tables is sent as an empty DS, which the reader turns back
    ''' into Nothing. Otherwise the DataSet's XML is carried as escaped text inside DS, not as child
    ''' elements.
    ''' </summary>
    Friend Shared Function CreateQueryReply(ByVal blnSuccess As Boolean, _
                                            ByVal ds As DataSet, _
                                            ByVal strMessage As String) As String

        Dim docMessage As New XmlDocument
        Dim dataNodes As New NodeNameAndValueCollection
        dataNodes.Add("SUC", blnSuccess.ToString)

        If ds Is Nothing OrElse ds.Tables.Count = 0 Then
            dataNodes.Add("DS", "")
            dataNodes.Add("DSQ", "")
        Else
            Dim byt() As Byte
            Dim intTempLength As Integer
            Dim strTemp As String
            Dim strmMemStream As IO.Stream
            Dim Temp As XmlSerializer

            Temp = New XmlSerializer(ds.GetType)
            ds.RemotingFormat = System.Data.SerializationFormat.Xml
            strmMemStream = New MemoryStream()
            Temp.Serialize(strmMemStream, ds)
            ' Convert.ToInt32 throws OverflowException if the stream passes Int32.MaxValue bytes.
            ' ReDim to length - 1 gives an array of exactly length elements.
            intTempLength = Convert.ToInt32(strmMemStream.Length)
            ReDim byt(intTempLength - 1)
            ' Serialize leaves the position at the end of the stream, so it must be rewound before
            ' Read, or no bytes are copied.
            strmMemStream.Position = 0
            strmMemStream.Read(byt, 0, intTempLength)
            strmMemStream.Close()

            ' Encoder turns the bytes into text here, and GetQueryReply uses Encoder.GetBytes for
            ' the reverse. Both sides must use the same Encoder, or deserialization fails.
            strTemp = Encoder.GetString(byt)
            dataNodes.Add("DS", strTemp)
        End If

        dataNodes.Add(m_strNOD_MESSAGE, strMessage)
        Return CreateXML(EventTypes.dbQueryReply, dataNodes)

    End Function

    ''' <summary>
    ''' Reverses CreateQueryReply. SUC becomes a Boolean, non-empty DS text is deserialized into a
    ''' DataSet, and MSG becomes the message text. DSQ is not read. If SUC, DS or MSG is missing, a
    ''' NullReferenceException is thrown.
    ''' </summary>
    Friend Shared Function GetQueryReply(ByVal strMsg As String) As dbQueryReply

        Dim nodTop As XmlNode
        Dim xoReply As New dbQueryReply

        nodTop = GetTopNode(strMsg)
        xoReply.blnSuccess = CBool(nodTop.SelectSingleNode("SUC").InnerText)

        If nodTop.SelectSingleNode("DS").InnerText <> "" Then
            ' This first DataSet only supplies the type for the XmlSerializer. Deserialize returns
            ' a new instance that replaces it.
            xoReply.ds = New DataSet
            xoReply.ds.RemotingFormat = System.Data.SerializationFormat.Xml
            Dim bylByte() As Byte
            Dim msmMemStream As IO.MemoryStream
            Dim deser As XmlSerializer
            deser = New XmlSerializer(xoReply.ds.GetType)
            bylByte = Encoder.GetBytes(nodTop.SelectSingleNode("DS").InnerText)
            msmMemStream = New IO.MemoryStream(bylByte)
            xoReply.ds = CType(deser.Deserialize(msmMemStream), DataSet)
        Else
            xoReply.ds = Nothing
        End If
        xoReply.strMessage = nodTop.SelectSingleNode(m_strNOD_MESSAGE).InnerText
        Return xoReply
    End Function
    ''' <summary>
    ''' Example: CreateNonQueryReply(True, 3, "ok") writes SUC "True", RA "3" and MSG "ok".
    ''' GetNonQueryReply turns these back into True, 3 and "ok".
    ''' </summary>
    Friend Shared Function CreateNonQueryReply(ByVal blnSuccess As Boolean, _
                                               ByVal intRecordsAffected As Integer, _
                                               ByVal strMessage As String) As String

        Dim docMessage As New XmlDocument
        Dim dataNodes As New NodeNameAndValueCollection
        dataNodes.Add("SUC", blnSuccess.ToString)
        dataNodes.Add("RA", intRecordsAffected.ToString)
        dataNodes.Add(m_strNOD_MESSAGE, strMessage)

        Return CreateXML(EventTypes.dbNonQueryReply, dataNodes)


    End Function

    Friend Shared Function GetNonQueryReply(ByVal strMsg As String) As dbNonQueryReply

        Dim nodTop As XmlNode
        Dim xoReply As New dbNonQueryReply
        nodTop = GetTopNode(strMsg)
        xoReply.blnSuccess = CBool(nodTop.SelectSingleNode("SUC").InnerText)
        ' CInt throws InvalidCastException if RA is not numeric text.
        xoReply.intRecordsAffected = CInt(nodTop.SelectSingleNode("RA").InnerText)
        xoReply.strMessage = nodTop.SelectSingleNode(m_strNOD_MESSAGE).InnerText
        Return xoReply

    End Function

    ''' <summary>
    ''' The scalar result travels only as a string, so the reader gets text and must convert it back
    ''' to the type it expects.
    ''' </summary>
    Friend Shared Function CreateScalarReply(ByVal blnSuccess As Boolean, _
                                               ByVal strResult As String, _
                                               ByVal strMessage As String) As String

        Dim docMessage As New XmlDocument
        Dim dataNodes As New NodeNameAndValueCollection
        dataNodes.Add("SUC", blnSuccess.ToString)
        dataNodes.Add("RET", strResult)
        dataNodes.Add(m_strNOD_MESSAGE, strMessage)
        Return CreateXML(EventTypes.dbScalarReply, dataNodes)

    End Function

    Friend Shared Function GetScalarReply(ByVal strMsg As String) As dbScalarReply

        Dim nodTop As XmlNode
        Dim xoReply As New dbScalarReply
        nodTop = GetTopNode(strMsg)
        xoReply.blnSuccess = CBool(nodTop.SelectSingleNode("SUC").InnerText)
        xoReply.strResult = nodTop.SelectSingleNode("RET").InnerText
        xoReply.strMessage = nodTop.SelectSingleNode(m_strNOD_MESSAGE).InnerText
        Return xoReply

    End Function

#End Region

#Region " Database Update Methods "
    ''' <summary>
    ''' Serializes the DataSet the same way as CreateQueryReply and carries it in UPD. There is no
    ''' Nothing check here, so a Nothing ds throws NullReferenceException at ds.GetType.
    ''' </summary>
    Friend Shared Function CreateUpdateRequest(ByVal ds As DataSet) As String

        Dim docMessage As New XmlDocument()
        Dim dataNodes As New NodeNameAndValueCollection()
        Dim bytArray() As Byte
        Dim intTempLength As Integer
        Dim strTemp As String
        Dim memstream As IO.Stream

        Dim Temp As XmlSerializer

        Temp = New XmlSerializer(ds.GetType)
        ds.RemotingFormat = System.Data.SerializationFormat.Xml

        memstream = New MemoryStream()
        Temp.Serialize(memstream, ds)
        intTempLength = Convert.ToInt32(memstream.Length)
        ReDim bytArray(intTempLength - 1)

        memstream.Position = 0
        memstream.Read(bytArray, 0, intTempLength)
        memstream.Close()

        strTemp = Encoder.GetString(bytArray)
        dataNodes.Add("UPD", strTemp)
        Return CreateXML(EventTypes.dbUpdateRequest, dataNodes)

    End Function

    ''' <summary>
    ''' Reads UPD back into a DataSet. Empty UPD text returns Nothing. A message without UPD throws
    ''' NullReferenceException. The DataSets created before Deserialize are replaced by the
    ''' deserialized instance.
    ''' </summary>
    Friend Shared Function GetUpdateRequest(ByVal strMsg As String) As DataSet

        Dim nodTop As XmlNode = GetTopNode(strMsg)
        Dim ds As New DataSet

        If nodTop.SelectSingleNode("UPD").InnerText <> "" Then
            ds = New DataSet
            ds.RemotingFormat = System.Data.SerializationFormat.Xml
            Dim bytTempByte() As Byte
            Dim memstmRetStream As IO.MemoryStream
            Dim desDeserializer As XmlSerializer
            desDeserializer = New XmlSerializer(ds.GetType)
            bytTempByte = Encoder.GetBytes(nodTop.SelectSingleNode("UPD").InnerText)
            memstmRetStream = New IO.MemoryStream(bytTempByte)
            ds = CType(desDeserializer.Deserialize(memstmRetStream), DataSet)
        Else
            ds = Nothing
        End If

        Return ds

    End Function

    ''' <summary>
    ''' Writes SUC, MSG and LAU, where LAU is the integer from the parameter written as text. The
    ''' readers look fields up by name, so the order of the children does not matter to them.
    ''' </summary>
    Friend Shared Function CreateUpdateReply(ByVal blnSuccess As Boolean, _
                                 ByVal strMessage As String, _
                                 ByVal intLastAutoNumberValue As Integer) As String

        Dim docMessage As New XmlDocument()
        Dim dataNodes As New NodeNameAndValueCollection()
        dataNodes.Add("SUC", blnSuccess.ToString)
        dataNodes.Add(m_strNOD_MESSAGE, strMessage)
        dataNodes.Add("LAU", intLastAutoNumberValue.ToString)
        Return CreateXML(EventTypes.dbUpdateReply, dataNodes)

    End Function

    Friend Shared Function GetUpdateReply(ByVal strMsg As String) As dbUpdateReply

        Dim nodTop As XmlNode
        Dim xoReply As New dbUpdateReply

        nodTop = GetTopNode(strMsg)
        xoReply.blnSuccess = CBool(nodTop.SelectSingleNode("SUC").InnerText)
        xoReply.strMessage = nodTop.SelectSingleNode(m_strNOD_MESSAGE).InnerText
        ' CInt throws InvalidCastException if LAU is not numeric text.
        xoReply.intLastAutoNumberValue = CInt(nodTop.SelectSingleNode("LAU").InnerText)
        Return xoReply

    End Function

#End Region

#Region " Update GlobalSettings "
    ''' <summary>
    ''' Uses the same UPD element and serialization as CreateUpdateRequest, and only T differs.
    ''' GetUpdateRequest ignores T, so it can decode this message too. A Nothing ds throws at
    ''' ds.GetType.
    ''' </summary>
    Friend Shared Function CreateUpdateGlobalSettingsRequest(ByVal ds As DataSet) As String

        Dim docMessage As New XmlDocument()
        Dim dataNodes As New NodeNameAndValueCollection()
        Dim bytArray() As Byte
        Dim intTempLength As Integer
        Dim strTemp As String
        Dim memstream As IO.Stream

        Dim Temp As XmlSerializer

        Temp = New XmlSerializer(ds.GetType)
        ds.RemotingFormat = System.Data.SerializationFormat.Xml

        memstream = New MemoryStream()
        Temp.Serialize(memstream, ds)
        intTempLength = Convert.ToInt32(memstream.Length)
        ReDim bytArray(intTempLength - 1)

        memstream.Position = 0
        memstream.Read(bytArray, 0, intTempLength)
        memstream.Close()

        strTemp = Encoder.GetString(bytArray)
        dataNodes.Add("UPD", strTemp)
        Return CreateXML(EventTypes.dbUpdateGlobalSettingsRequest, dataNodes)

    End Function
    ''' <summary>
    ''' Has the same fields as CreateUpdateReply under a different T, so GetUpdateReply can read it.
    ''' </summary>
    Friend Shared Function CreateUpdateGlobalSettingsReply(ByVal blnSuccess As Boolean, _
                                                ByVal strMessage As String, _
                                                ByVal intLastAutoNumberValue As Integer) As String


        Dim docMessage As New XmlDocument()
        Dim dataNodes As New NodeNameAndValueCollection()
        dataNodes.Add("SUC", blnSuccess.ToString)
        dataNodes.Add(m_strNOD_MESSAGE, strMessage)
        dataNodes.Add("LAU", intLastAutoNumberValue.ToString)
        Return CreateXML(EventTypes.dbUpdateGlobalSettingsReply, dataNodes)

    End Function

#End Region

#Region "Transfer Operation Folder Messages"

    ''' <summary>
    ''' The operation ID travels as decimal text in ID. GetTransferOperationFolderPathRequest
    ''' converts it back with CInt.
    ''' </summary>
    Friend Shared Function CreateTransferOperationFolderPathRequest(ByVal intOperationID As Integer) As String

        Dim docMessage As New XmlDocument
        Dim dataNodes As New NodeNameAndValueCollection
        dataNodes.Add("ID", intOperationID.ToString)
        Return CreateXML(EventTypes.xoTransferOperationFolderRequest, dataNodes)

    End Function

    Friend Shared Function GetTransferOperationFolderPathRequest(ByVal strMsg As String) As Integer
        Dim nodTop As XmlNode = GetTopNode(strMsg)
        Return CInt(nodTop.SelectSingleNode("ID").InnerText)
    End Function

    ''' <summary>
    ''' The folder path goes in PA as escaped text, so characters such as &amp; or &lt; in the path
    ''' are kept.
    ''' </summary>
    Friend Shared Function CreateTransferOperationFolderPathReply(ByVal strPath As String) As String

        Dim docMessage As New XmlDocument
        Dim dataNodes As New NodeNameAndValueCollection
        dataNodes.Add("PA", strPath)
        Return CreateXML(EventTypes.xoTransferOperationFolderReply, dataNodes)


    End Function

    Friend Shared Function GetTransferOperationFolderPathReply(ByVal strMsg As String) As String
        Dim nodTop As XmlNode = GetTopNode(strMsg)
        Return nodTop.SelectSingleNode("PA").InnerText
    End Function

#End Region

#Region "SQLAvailableInstances"


    ''' <summary>
    ''' This request has no data elements: the T attribute alone states what is asked for.
    ''' </summary>
    Friend Shared Function CreateSQLAvailableInstancesRequest() As String

        Dim docMessage As New XmlDocument
        Dim dataNodes As New NodeNameAndValueCollection
        Return CreateXML(EventTypes.xoSQLAvailableInstancesRequest, dataNodes)

    End Function

    Friend Shared Function CreateSQLAvailableInstancesReply(ByVal arlSQLinstances As ArrayList) As String

        Dim docMessage As New XmlDocument
        Dim nodTop As XmlNode
        Dim nodInstances As XmlNode
        Dim nodInstance As XmlNode
        Dim attributeType As XmlAttribute
        Dim attributeInstance As XmlAttribute
        Dim strInstance As String

        nodTop = docMessage.CreateElement(m_strNOD_UP)
        nodInstances = docMessage.CreateElement("INS")
        attributeType = docMessage.CreateAttribute(m_strNOD_TYPE)
        attributeType.Value = CStr(CInt(EventTypes.xoSQLAvailableInstancesReply))
        nodTop.Attributes.Append(attributeType)

        For Each strInstance In arlSQLinstances
            nodInstance = docMessage.CreateElement("I")
            attributeInstance = docMessage.CreateAttribute("N")
            attributeInstance.Value = strInstance
            nodInstance.Attributes.Append(attributeInstance)
            nodInstances.AppendChild(nodInstance)
        Next

        nodTop.AppendChild(nodInstances)
        docMessage.AppendChild(nodTop)

        Return docMessage.OuterXml.ToString

    End Function

    ''' <summary>
    ''' Collects the N attribute of every child of INS, in document order, into a new ArrayList. An
    ''' empty INS gives an empty list. A child without N, or a missing INS, throws
    ''' NullReferenceException.
    ''' </summary>
    Friend Shared Function GetSQLAvailableInstancesReply(ByVal strMsg As String) As ArrayList

        Dim nodTop As XmlNode = GetTopNode(strMsg)
        Dim nodNext As XmlNode
        Dim arlInstances As New ArrayList

        For Each nodNext In nodTop.SelectSingleNode("INS").ChildNodes
            arlInstances.Add(nodNext.Attributes.GetNamedItem("N").Value)
        Next

        Return arlInstances

    End Function

#End Region

#Region "SQLDatabaseRequest"

    ''' <summary>
    ''' Carries server name, user name, password and the NT flag as the child elements S, U, P and
    ''' NT. NT holds Boolean text, which GetSQLDatabaseRequest reads with CBool.
    ''' </summary>
    Friend Shared Function CreateSQLDatabaseRequest(ByVal strServerName As String, ByVal strUserName As String, ByVal strPassword As String, ByVal blnUseNTAuthentication As Boolean) As String
        Dim docMessage As New XmlDocument
        Dim dataNodes As New NodeNameAndValueCollection
        dataNodes.Add("S", strServerName)
        dataNodes.Add("U", strUserName)
        dataNodes.Add("P", strPassword)
        dataNodes.Add("NT", blnUseNTAuthentication.ToString)
        Return CreateXML(EventTypes.xoSQLDatabasesRequest, dataNodes)
    End Function

    ''' <summary>
    ''' Reads back the four fields written by CreateSQLDatabaseRequest, by name. Any missing element
    ''' throws NullReferenceException, and NT text that is not Boolean makes CBool throw.
    ''' </summary>
    Friend Shared Function GetSQLDatabaseRequest(ByVal strMsg As String) As xoSQLDatabaseRequest

        Dim nodTop As XmlNode
        Dim xoSQL As New xoSQLDatabaseRequest
        nodTop = GetTopNode(strMsg)
        xoSQL.blnUseNTAuthentication = CBool(nodTop.SelectSingleNode("NT").InnerText)
        xoSQL.strServerName = nodTop.SelectSingleNode("S").InnerText
        xoSQL.strUserName = nodTop.SelectSingleNode("U").InnerText
        xoSQL.strPassword = nodTop.SelectSingleNode("P").InnerText
        Return xoSQL

    End Function

#End Region

#Region "SQL Ok Request / Reply"

    ''' <summary>
    ''' This request has no data elements, only the type.
    ''' </summary>
    Friend Shared Function CreateSQLokRequest() As String

        Dim docMessage As New XmlDocument
        Dim dataNodes As New NodeNameAndValueCollection
        Return CreateXML(EventTypes.xoSQLokRequest, dataNodes)

    End Function


    ''' <summary>
    ''' Uses A for the availability flag and M for the message, not the shared MSG name.
    ''' GetSQLokReply must keep to these names.
    ''' </summary>
    Friend Shared Function CreateSQLokReply(ByVal blnAvailable As Boolean, ByVal strMsg As String) As String

        Dim docMessage As New XmlDocument
        Dim dataNodes As New NodeNameAndValueCollection
        dataNodes.Add("A", blnAvailable.ToString)
        dataNodes.Add("M", strMsg)
        Return CreateXML(EventTypes.xoSQLokReply, dataNodes)

    End Function

    ''' <summary>
    ''' Parses A with CBool and copies M as text. Either element missing throws
    ''' NullReferenceException.
    ''' </summary>
    Friend Shared Function GetSQLokReply(ByVal strMsg As String) As xoSQLokReply

        Dim nodTop As XmlNode
        Dim xoSQL As New xoSQLokReply
        nodTop = GetTopNode(strMsg)
        xoSQL.blnAvailable = CBool(nodTop.SelectSingleNode("A").InnerText)
        xoSQL.strMsg = nodTop.SelectSingleNode("M").InnerText
        Return xoSQL

    End Function

#End Region

#Region "SQLDatabaseReply"

    ''' <summary>
    ''' Built by hand so that each database name can sit in an N attribute on a D element. The
    ''' container reuses the name INS from the instances reply. The children are added in the order
    ''' SRV, INS, SUC, MSG. A Nothing list is allowed and gives an empty INS, which
    ''' GetSQLDatabaseReply reads as an empty ArrayList, not Nothing.
    ''' </summary>
    Friend Shared Function CreateSQLDatabaseReply(ByVal blnSuccess As Boolean, ByVal strServer As String, ByVal arlDatabase As ArrayList, ByVal strMsg As String) As String

        Dim docMessage As New XmlDocument
        Dim nodTop As XmlNode
        Dim nodSuccess As XmlNode
        Dim nodMessage As XmlNode
        Dim nodServer As XmlNode
        Dim nodDatabases As XmlNode
        Dim nodDatabase As XmlNode
        Dim attributeType As XmlAttribute
        Dim attributeDatabase As XmlAttribute
        Dim strDatabase As String

        nodTop = docMessage.CreateElement(m_strNOD_UP)
        nodSuccess = docMessage.CreateElement("SUC")
        nodMessage = docMessage.CreateElement(m_strNOD_MESSAGE)
        nodServer = docMessage.CreateElement("SRV")
        nodDatabases = docMessage.CreateElement("INS")
        nodServer.InnerText = strServer
        nodSuccess.InnerText = blnSuccess.ToString
        nodMessage.InnerText = strMsg
        attributeType = docMessage.CreateAttribute(m_strNOD_TYPE)
        attributeType.Value = CStr(CInt(EventTypes.xoSQLDatabasesReply))
        nodTop.Attributes.Append(attributeType)

        If Not arlDatabase Is Nothing Then
            For Each strDatabase In arlDatabase
                nodDatabase = docMessage.CreateElement("D")
                attributeDatabase = docMessage.CreateAttribute("N")
                attributeDatabase.Value = strDatabase
                nodDatabase.Attributes.Append(attributeDatabase)
                nodDatabases.AppendChild(nodDatabase)
            Next
        End If

        nodTop.AppendChild(nodServer)
        nodTop.AppendChild(nodDatabases)
        nodTop.AppendChild(nodSuccess)
        nodTop.AppendChild(nodMessage)
        docMessage.AppendChild(nodTop)
        Return docMessage.OuterXml.ToString

    End Function

    ''' <summary>
    ''' Reads SUC, SRV and MSG by name, then gathers the N attribute of each D under INS into a new
    ''' ArrayList. The list is empty when INS has no children. A missing element or attribute throws
    ''' NullReferenceException.
    ''' </summary>
    Friend Shared Function GetSQLDatabaseReply(ByVal strMsg As String) As xoSQLDatabasesReply

        Dim nodTop As XmlNode = GetTopNode(strMsg)
        Dim nodDB As XmlNode
        Dim arlDB As ArrayList
        Dim xoReply As xoSQLDatabasesReply

        xoReply.blnSuccess = CBool(nodTop.SelectSingleNode("SUC").InnerText)
        xoReply.strServer = nodTop.SelectSingleNode("SRV").InnerText
        xoReply.strMsg = nodTop.SelectSingleNode(m_strNOD_MESSAGE).InnerText

        arlDB = New ArrayList
        For Each nodDB In nodTop.SelectSingleNode("INS").ChildNodes
            arlDB.Add(nodDB.Attributes.GetNamedItem("N").Value)
        Next

        xoReply.arlDBs = arlDB

        Return xoReply

    End Function

#End Region

#Region "Outlook Store Paths"

    ''' <summary>
    ''' This request has no data elements: the type is the whole request.
    ''' </summary>
    Friend Shared Function CreateOutlookStorePathsRequest() As String

        Dim docMessage As New XmlDocument
        Dim dataNodes As New NodeNameAndValueCollection
        Return CreateXML(EventTypes.xoOutlookStorePathsRequest, dataNodes)

    End Function

    ''' <summary>
    ''' Each store path is the text content of a D element under SP, not an attribute. The reader
    ''' uses InnerText to match. A Nothing list gives an empty SP. The children are added in the
    ''' order SP, SUC, MSG.
    ''' </summary>
    Friend Shared Function CreateOutlookStorePathsReply(ByVal blnSuccess As Boolean, ByVal strMsg As String, ByVal arlStorePaths As ArrayList) As String

        Dim docMessage As New XmlDocument
        Dim nodTop As XmlNode
        Dim nodSuccess As XmlNode
        Dim nodMessage As XmlNode
        Dim nodStorePaths As XmlNode
        Dim nodStorePath As XmlNode
        Dim attributeType As XmlAttribute
        Dim strStorePath As String

        nodTop = docMessage.CreateElement(m_strNOD_UP)
        nodSuccess = docMessage.CreateElement("SUC")
        nodMessage = docMessage.CreateElement(m_strNOD_MESSAGE)
        nodStorePaths = docMessage.CreateElement("SP")
        nodSuccess.InnerText = blnSuccess.ToString
        nodMessage.InnerText = strMsg
        attributeType = docMessage.CreateAttribute(m_strNOD_TYPE)
        attributeType.Value = CStr(CInt(EventTypes.xoOutlookStorePathsReply))
        nodTop.Attributes.Append(attributeType)

        If Not arlStorePaths Is Nothing Then
            For Each strStorePath In arlStorePaths
                nodStorePath = docMessage.CreateElement("D")
                nodStorePath.InnerText = strStorePath
                nodStorePaths.AppendChild(nodStorePath)
            Next
        End If

        nodTop.AppendChild(nodStorePaths)
        nodTop.AppendChild(nodSuccess)
        nodTop.AppendChild(nodMessage)
        docMessage.AppendChild(nodTop)
        Return docMessage.OuterXml.ToString

    End Function

    ''' <summary>
    ''' Copies the InnerText of each child of SP into a new ArrayList, in document order. An empty
    ''' SP gives an empty list. A missing SUC, MSG or SP throws NullReferenceException.
    ''' </summary>
    Friend Shared Function GetOutlookStorePathsReply(ByVal strMsg As String) As xoOutlookStoresReply

        Dim nodTop As XmlNode = GetTopNode(strMsg)
        Dim nodPath As XmlNode
        Dim arlStorePaths As ArrayList
        Dim xoReply As xoOutlookStoresReply

        xoReply.blnSuccess = CBool(nodTop.SelectSingleNode("SUC").InnerText)
        xoReply.strMsg = nodTop.SelectSingleNode(m_strNOD_MESSAGE).InnerText

        arlStorePaths = New ArrayList
        ' Every child of SP is taken, whatever its element name, so only the builder's D elements
        ' should appear here.
        For Each nodPath In nodTop.SelectSingleNode("SP").ChildNodes
            arlStorePaths.Add(nodPath.InnerText)
        Next

        xoReply.arlPaths = arlStorePaths

        Return xoReply

    End Function

#End Region

#Region "Exchange Storage Groups"

    ''' <summary>
    ''' This request has no data elements, only the type.
    ''' </summary>
    Friend Shared Function CreateExchangeStorageGroupsRequest() As String

        Dim docMessage As New XmlDocument
        Dim dataNodes As New NodeNameAndValueCollection
        Return CreateXML(EventTypes.xoExchangeStorageGroupsRequest, dataNodes)

    End Function

    ''' <summary>
    ''' Has the same layout as the store paths reply: group names are the text of D elements under
    ''' SP. It adds the server name in SVR, which is a different name from the SRV used by
    ''' CreateSQLDatabaseReply. A Nothing list gives an empty SP. The children are added in the
    ''' order SP, SUC, SVR, MSG.
    ''' </summary>
    Friend Shared Function CreateExchangeStorageGroupsReply(ByVal blnSuccess As Boolean, ByVal strMsg As String, ByVal strServerName As String, ByVal arlStorageGroups As ArrayList) As String

        Dim docMessage As New XmlDocument
        Dim nodTop As XmlNode
        Dim nodSuccess As XmlNode
        Dim nodMessage As XmlNode
        Dim nodServer As XmlNode
        Dim nodStorageGroups As XmlNode
        Dim nodStorageGroup As XmlNode
        Dim attributeType As XmlAttribute
        Dim strStorageGroup As String

        nodTop = docMessage.CreateElement(m_strNOD_UP)
        nodSuccess = docMessage.CreateElement("SUC")
        nodMessage = docMessage.CreateElement(m_strNOD_MESSAGE)
        nodServer = docMessage.CreateElement("SVR")
        nodStorageGroups = docMessage.CreateElement("SP")
        nodSuccess.InnerText = blnSuccess.ToString
        nodMessage.InnerText = strMsg
        nodServer.InnerText = strServerName
        attributeType = docMessage.CreateAttribute(m_strNOD_TYPE)
        attributeType.Value = CStr(CInt(EventTypes.xoExchangeStorageGroupsReply))
        nodTop.Attributes.Append(attributeType)

        If Not arlStorageGroups Is Nothing Then
            For Each strStorageGroup In arlStorageGroups
                nodStorageGroup = docMessage.CreateElement("D")
                nodStorageGroup.InnerText = strStorageGroup
                nodStorageGroups.AppendChild(nodStorageGroup)
            Next
        End If

        nodTop.AppendChild(nodStorageGroups)
        nodTop.AppendChild(nodSuccess)
        nodTop.AppendChild(nodServer)
        nodTop.AppendChild(nodMessage)
        docMessage.AppendChild(nodTop)
        Return docMessage.OuterXml.ToString

    End Function
#End Region


End Class
End Namespace
