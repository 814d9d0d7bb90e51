' Converts between in-memory request and reply values and XML message strings for storage-group
' listings, connected stations, incoming transfer stats, registry edits and restore operations.
' Each Create function returns a string in one of two ways: it hands named values and an event
' type to CreateXML, or it builds an XmlDocument by hand when the payload is nested (value lists,
' file lists, database lists). Each Get function parses with GetTopNode and reads children back by
' the same tag and attribute names. A Create and its matching Get must agree on names and value
' formats: a tag missing on the parsing side makes SelectSingleNode return Nothing, and the
' InnerText read then throws. DataSet payloads travel as XmlSerializer output turned into text
' through Encoder, and Encoder turns that text back into bytes on receipt.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

Namespace ION_Engine

	Partial Friend Class MessageTranslator


#Region " Constants "

#End Region

#Region " General Msg Centric Functions "
		'*****************************************************************************
		Friend Shared Function GetExchangeStorageGroupsReply(ByVal strMsg As String) As xoExchangeStorageGroupsReply

			' Reads a storage-groups reply: the success flag, message and server name each come
			' from a single child, and every child of "SP" becomes one string in the path list,
			' kept in document order.
			Dim nodTopNode As XmlNode
			Dim stcRtnRply As xoExchangeStorageGroupsReply
			Dim arlSGs As ArrayList

			nodTopNode = GetTopNode(strMsg)

			' CType turns text such as "True" or "False" into a Boolean; empty or other
			' non-Boolean text throws an InvalidCastException.
			stcRtnRply.blnSuccess = CType(nodTopNode.SelectSingleNode("SUC").InnerText, Boolean)
			stcRtnRply.strMsg = nodTopNode.SelectSingleNode(m_strNOD_MESSAGE).InnerText
			stcRtnRply.strServerName = nodTopNode.SelectSingleNode("SVR").InnerText

			arlSGs = New ArrayList

			Dim nod As XmlNode
			' When "SP" has no children the list is empty rather than Nothing; when "SP" is
			' absent, ChildNodes is read on Nothing and throws.
			For Each nod In nodTopNode.SelectSingleNode("SP").ChildNodes
				arlSGs.Add(nod.InnerText)
			Next

			stcRtnRply.arlPaths = arlSGs

			Return stcRtnRply

		End Function
#End Region

#Region "Get Connected Stations"
		'*****************************************************************************
		Friend Shared Function CreateConnectedStationsRequest() As String

			' The parameter list is empty, so the event type passed to CreateXML is all that marks
			' this message.
			Dim xmlDoc As XmlDocument = New XmlDocument
			Dim nvpParamList As NodeNameAndValueCollection
			Dim strMessage As String

			nvpParamList = New NodeNameAndValueCollection

			strMessage = MessageTranslator.CreateXML(EventTypes.xoConnectedStationsRequest, nvpParamList)

			Return strMessage


		End Function

		'*****************************************************************************
		Friend Shared Function CreateConnectedStationsReply(ByVal ds As DataSet) As String

			' Serializes the stations DataSet into the "ST" value. A Nothing or table-less DataSet
			' sends "ST" as an empty string, which GetConnectedStationsReply turns back into
			' Nothing.
			Dim xmlDoc As XmlDocument = New XmlDocument
			Dim nvpParamList As NodeNameAndValueCollection
			Dim strMessage As String

			nvpParamList = New NodeNameAndValueCollection

			' AndAlso short-circuits, so ds.Tables is never read when ds is Nothing.
			If Not ds Is Nothing AndAlso ds.Tables.Count() <> 0 Then 'valid ds

				Dim bytSchema As Byte()
				Dim ser As XmlSerializer

				Dim intStream As Integer
				Dim strmSchema As Stream
				Dim strSchema As String

				ser = New XmlSerializer(ds.GetType)

				ds.RemotingFormat = SerializationFormat.Xml

				strmSchema = New MemoryStream
				ser.Serialize(strmSchema, ds)

				' Copies the whole serialized stream into a byte array sized to its length. For
				' example, 1200 bytes of output give bytSchema(0 To 1199). Convert.ToInt32 throws
				' an OverflowException if the stream ever exceeds Int32.MaxValue bytes.
				intStream = Convert.ToInt32(strmSchema.Length)
				ReDim bytSchema(intStream - 1)
				' Serialize leaves the position at the end of the stream. Without this rewind,
				' Read would return zero bytes and the array would stay all zeros.
				strmSchema.Position = 0
				strmSchema.Read(bytSchema, 0, intStream)
				strmSchema.Close()

				' The receiver decodes "ST" with the same Encoder, so both ends must use it for
				' the XML to survive the round trip.
				strSchema = Encoder.GetString(bytSchema)

				nvpParamList.Add("ST", strSchema)
			Else
				nvpParamList.Add("ST", "")
			End If

			strMessage = MessageTranslator.CreateXML(EventTypes.xoConnectedStationsReply, nvpParamList)

			Return strMessage


		End Function

		'*****************************************************************************
		Friend Shared Function GetConnectedStationsReply(ByVal strMsg As String) As DataSet

			' Rebuilds the stations DataSet from "ST". Empty text means the sender had no data and
			' Nothing is returned, so callers must check for Nothing before using the result.
			Dim nodTopNode As XmlNode

			nodTopNode = GetTopNode(strMsg)

			' A missing "ST" element makes SelectSingleNode return Nothing, and reading InnerText
			' on it throws.
			If nodTopNode.SelectSingleNode("ST").InnerText <> "" Then
				Dim ds As DataSet = New DataSet
				ds.RemotingFormat = SerializationFormat.Xml

				Dim bytSchema As Byte()
				Dim ser As XmlSerializer = New XmlSerializer(ds.GetType)

				bytSchema = Encoder.GetBytes(nodTopNode.SelectSingleNode("ST").InnerText)

				Dim strmSchema As MemoryStream = New MemoryStream(bytSchema)
				' The DataSet created above only supplies the type for the serializer; the value
				' returned is the new DataSet that Deserialize produces.
				ds = CType(ser.Deserialize(strmSchema), DataSet)

				Return ds
			Else
				Return Nothing
			End If

		End Function
#End Region

#Region "Get Incoming Transfers"
		'*****************************************************************************
		Friend Shared Function CreateIncomingTransferStatsRequest() As String

			' Has the same empty-parameter shape as the connected-stations request, so the
			' receiver tells the two apart only by the event type.
			Dim xmlDoc As XmlDocument = New XmlDocument
			Dim nvpParamList As NodeNameAndValueCollection
			Dim strMessage As String

			nvpParamList = New NodeNameAndValueCollection

			strMessage = MessageTranslator.CreateXML(EventTypes.xoIncomingTransferStatsRequest, nvpParamList)

			Return strMessage


		End Function

		'*****************************************************************************
		Friend Shared Function CreateIncomingTransferStatsReply(ByVal ds As DataSet) As String

			' Mirrors CreateConnectedStationsReply and also uses the "ST" tag; only the event type
			' differs, so a change to the payload format must be made in both builders and both
			' readers.
			Dim xmlDoc As XmlDocument = New XmlDocument
			Dim nvpParamList As NodeNameAndValueCollection
			Dim strMessage As String

			nvpParamList = New NodeNameAndValueCollection

			' Nothing, or a DataSet with zero tables, falls to the Else branch and sends an empty
			' "ST".
			If Not ds Is Nothing AndAlso ds.Tables.Count() <> 0 Then 'valid ds

				Dim bytSchema As Byte()
				Dim ser As XmlSerializer

				Dim intStream As Integer
				Dim strmSchema As Stream
				Dim strSchema As String

				ser = New XmlSerializer(ds.GetType)

				ds.RemotingFormat = SerializationFormat.Xml

				strmSchema = New MemoryStream
				ser.Serialize(strmSchema, ds)

				intStream = Convert.ToInt32(strmSchema.Length)
				ReDim bytSchema(intStream - 1)
				' The rewind is required here too; Serialize leaves the stream at its end.
				strmSchema.Position = 0
				strmSchema.Read(bytSchema, 0, intStream)
				strmSchema.Close()

				strSchema = Encoder.GetString(bytSchema)

				nvpParamList.Add("ST", strSchema)
			Else
				nvpParamList.Add("ST", "")
			End If

			strMessage = MessageTranslator.CreateXML(EventTypes.xoIncomingTransferStatsReply, nvpParamList)

			Return strMessage


		End Function

		'*****************************************************************************
		Friend Shared Function GetIncomingTransferStatsReply(ByVal strMsg As String) As DataSet

			' Returns Nothing when "ST" is empty, matching the empty value that
			' CreateIncomingTransferStatsReply writes for a missing or table-less DataSet.
			Dim nodTopNode As XmlNode

			nodTopNode = GetTopNode(strMsg)

			If nodTopNode.SelectSingleNode("ST").InnerText <> "" Then
				Dim ds As DataSet = New DataSet
				ds.RemotingFormat = SerializationFormat.Xml

				Dim bytSchema As Byte()
				Dim ser As XmlSerializer = New XmlSerializer(ds.GetType)

				bytSchema = Encoder.GetBytes(nodTopNode.SelectSingleNode("ST").InnerText)

				Dim strmSchema As MemoryStream = New MemoryStream(bytSchema)
				' Deserialize reads the whole byte stream; text that is not serialized DataSet XML
				' throws an InvalidOperationException.
				ds = CType(ser.Deserialize(strmSchema), DataSet)

				Return ds
			Else
				Return Nothing
			End If

		End Function
#End Region

#Region "Registry Update"
		'*****************************************************************************
		Friend Shared Function CreateRegistryUpdateRequest(ByVal strKey As String, ByVal stcValueInfo As rgValueInfo()) As String


			' Built by hand because the values are nested. The top element carries attribute "T"
			' with the event type. It has a "KEY" child holding the key text and an m_strNOD_VALID
			' child holding one "V" element per value, each with ValueName and ValueData
			' attributes.
			Dim xmlDoc As XmlDocument = New XmlDocument
			Dim attType As XmlAttribute
			Dim nodKey As XmlNode
			Dim nodTopNode As XmlNode
			Dim nodValueSet As XmlNode
			Dim nodValueInfo As XmlNode
			Dim attValue As XmlAttribute

			Dim strMessage As String

			'this takes the contents of the query and inserts them into the XML message structure so that it can be sent across the wire.

			nodTopNode = xmlDoc.CreateElement(m_strNOD_UP)
			nodKey = xmlDoc.CreateElement("KEY")
			nodValueSet = xmlDoc.CreateElement(m_strNOD_VALID)

			attType = xmlDoc.CreateAttribute("T")
			' CStr of an enum member yields its underlying number as text, not its name.
			attType.Value = CStr(EventTypes.rgRegistryUpdateRequest)
			nodTopNode.Attributes.Append(attType)

			nodKey.InnerText = strKey

			' An empty array leaves the value-set element with no children. A Nothing array throws
			' when For Each starts.
			For Each rgInfo As rgValueInfo In stcValueInfo
				nodValueInfo = xmlDoc.CreateElement("V")

				attValue = xmlDoc.CreateAttribute("ValueName")
				attValue.Value = rgInfo.strValueName
				nodValueInfo.Attributes.Append(attValue)
				attValue = xmlDoc.CreateAttribute("ValueData")
				attValue.Value = rgInfo.strValueData
				nodValueInfo.Attributes.Append(attValue)

				nodValueSet.AppendChild(nodValueInfo)
			Next


			' KEY is appended before the value set, but the parser looks up both by name, so their
			' order does not matter.
			nodTopNode.AppendChild(nodKey)
			nodTopNode.AppendChild(nodValueSet)

			xmlDoc.AppendChild(nodTopNode)

			' No XML declaration is added, so the string starts directly with the top element.
			strMessage = xmlDoc.OuterXml.ToString()
			Return strMessage

		End Function

		'*****************************************************************************
		Friend Shared Function GetRegistryUpdateRequest(ByVal strMsg As String) As rgRegistryInfo


			' Rebuilds the key and value list from a registry update message. The array is sized
			' from the child count and filled by position, so values keep the order in which they
			' were sent.
			Dim nodTopNode As XmlNode
			Dim nodValues As XmlNode

			Dim stcRegistryInfo As rgRegistryInfo

			Dim arlValueInfo As rgValueInfo()


			nodTopNode = GetTopNode(strMsg)

			nodValues = nodTopNode.SelectSingleNode(m_strNOD_VALID)

			' With N children the array runs from 0 to N - 1. For example, three "V" elements give
			' indices 0 to 2, and intCnt ends at 3. With no children, ReDim to -1 gives a
			' zero-length array rather than Nothing.
			ReDim arlValueInfo(nodValues.ChildNodes.Count - 1)
			Dim intCnt As Integer = 0

			For Each nodValue As XmlNode In nodValues.ChildNodes
				' GetNamedItem returns Nothing for a missing attribute, so a "V" without ValueName
				' or ValueData throws on .Value.
				arlValueInfo(intCnt).strValueName = CType(nodValue.Attributes.GetNamedItem("ValueName").Value, String)
				arlValueInfo(intCnt).strValueData = CType(nodValue.Attributes.GetNamedItem("ValueData").Value, String)
				intCnt += 1
			Next

			stcRegistryInfo.strKey = nodTopNode.SelectSingleNode("KEY").InnerText

			stcRegistryInfo.stcValueInfo = arlValueInfo

			Return stcRegistryInfo

		End Function
#End Region

#Region "Registry Value"
		'*****************************************************************************
		Friend Shared Function CreateRegistryValueRequest(ByVal strKey As String, ByVal stcValueInfo As rgValueInfo()) As String


			' Produces the same layout as CreateRegistryUpdateRequest, differing only in the "T"
			' event type, so either Get function can parse either message.
			Dim xmlDoc As XmlDocument = New XmlDocument
			Dim attType As XmlAttribute
			Dim nodKey As XmlNode
			Dim nodTopNode As XmlNode
			Dim nodValueSet As XmlNode
			Dim nodValueInfo As XmlNode
			Dim attValue As XmlAttribute

			Dim strMessage As String

			'this takes the contents of the query and inserts them into the XML message structure so that it can be sent across the wire.

			nodTopNode = xmlDoc.CreateElement(m_strNOD_UP)
			nodKey = xmlDoc.CreateElement("KEY")
			nodValueSet = xmlDoc.CreateElement(m_strNOD_VALID)

			attType = xmlDoc.CreateAttribute("T")
			' This event type is the only thing that tells a value request apart from an update
			' request.
			attType.Value = CStr(EventTypes.rgRegistryValueRequest)
			nodTopNode.Attributes.Append(attType)

			nodKey.InnerText = strKey

			' Each rgValueInfo becomes one "V" element. A Nothing array throws here, and an empty
			' array gives an empty value set.
			For Each rgInfo As rgValueInfo In stcValueInfo
				nodValueInfo = xmlDoc.CreateElement("V")

				attValue = xmlDoc.CreateAttribute("ValueName")
				attValue.Value = rgInfo.strValueName
				nodValueInfo.Attributes.Append(attValue)
				attValue = xmlDoc.CreateAttribute("ValueData")
				attValue.Value = rgInfo.strValueData
				nodValueInfo.Attributes.Append(attValue)

				nodValueSet.AppendChild(nodValueInfo)
			Next


			nodTopNode.AppendChild(nodKey)
			nodTopNode.AppendChild(nodValueSet)

			xmlDoc.AppendChild(nodTopNode)

			strMessage = xmlDoc.OuterXml.ToString()
			Return strMessage

		End Function

		'*****************************************************************************
		Friend Shared Function GetRegistryValueRequest(ByVal strMsg As String) As rgRegistryInfo


			' Parses exactly as GetRegistryUpdateRequest does. The "T" attribute is not read here,
			' so this function does not check which of the two kinds of message it received.
			Dim nodTopNode As XmlNode
			Dim nodValues As XmlNode

			Dim stcRegistryInfo As rgRegistryInfo

			Dim arlValueInfo As rgValueInfo()


			nodTopNode = GetTopNode(strMsg)

			nodValues = nodTopNode.SelectSingleNode(m_strNOD_VALID)

			' Zero children give a zero-length array. Each later index is filled in document
			' order.
			ReDim arlValueInfo(nodValues.ChildNodes.Count - 1)
			Dim intCnt As Integer = 0

			For Each nodValue As XmlNode In nodValues.ChildNodes
				arlValueInfo(intCnt).strValueName = CType(nodValue.Attributes.GetNamedItem("ValueName").Value, String)
				arlValueInfo(intCnt).strValueData = CType(nodValue.Attributes.GetNamedItem("ValueData").Value, String)
				intCnt += 1
			Next

			stcRegistryInfo.strKey = nodTopNode.SelectSingleNode("KEY").InnerText

			stcRegistryInfo.stcValueInfo = arlValueInfo

			Return stcRegistryInfo

		End Function
#End Region

#Region "Registry Action Reply"
		'*****************************************************************************
		Friend Shared Function CreateRegistryActionReply(ByVal blnSuccess As Boolean, ByVal strMsg As String) As String

			' Boolean.ToString writes "True" or "False", which CType in GetRegistryActionReply
			' reads back into a Boolean.
			Dim xmlDoc As XmlDocument = New XmlDocument
			Dim nvpParamList As NodeNameAndValueCollection
			Dim strMessage As String

			nvpParamList = New NodeNameAndValueCollection
			nvpParamList.Add("SUC", blnSuccess.ToString())
			nvpParamList.Add(m_strNOD_MESSAGE, strMsg)

			strMessage = MessageTranslator.CreateXML(EventTypes.rgRegistryActionReply, nvpParamList)

			Return strMessage

		End Function

		'*****************************************************************************
		Friend Shared Function GetRegistryActionReply(ByVal strMsg As String) As rgRegistryActionReply


			' Reads the success flag and message from a reply built by CreateRegistryActionReply.
			' Both tags must be present or the InnerText read throws.
			Dim nodTopNode As XmlNode

			Dim stcResponse As rgRegistryActionReply

			nodTopNode = GetTopNode(strMsg)

			stcResponse.blnSuccess = CType(nodTopNode.SelectSingleNode("SUC").InnerText, Boolean)
			stcResponse.strMsg = nodTopNode.SelectSingleNode(m_strNOD_MESSAGE).InnerText

			Return stcResponse

		End Function
#End Region

#Region "Remote Restore File"
		'*****************************************************************************
		Friend Shared Function CreateRemoteRestoreFileRequest(ByVal intBackupRecordID As Integer, ByVal intFileVersionID As Integer, ByVal strRestoreLocation As String) As String

			' Sends both IDs as decimal text and the restore location unchanged.
			' GetRemoteRestoreFileRequest parses the IDs back with CType.
			Dim xmlDoc As XmlDocument = New XmlDocument
			Dim nvpParamList As NodeNameAndValueCollection
			Dim strMessage As String

			nvpParamList = New NodeNameAndValueCollection

			nvpParamList.Add("BID", intBackupRecordID.ToString)
			nvpParamList.Add("FVI", intFileVersionID.ToString())
			nvpParamList.Add("RL", strRestoreLocation)

			strMessage = MessageTranslator.CreateXML(EventTypes.rsRemoteRestoreFileRequest, nvpParamList)

			Return strMessage

		End Function

		'*****************************************************************************
		Friend Shared Function GetRemoteRestoreFileRequest(ByVal strMsg As String) As rsRestoreFileRequest


			' Each field is read by tag name, so element order in the message does not matter, but
			' every tag must be present.
			Dim nodTopNode As XmlNode

			Dim stcRestoreFileRequest As rsRestoreFileRequest


			nodTopNode = GetTopNode(strMsg)

			' CType turns "42" into 42. Empty or non-numeric text throws an InvalidCastException.
			stcRestoreFileRequest.intBackupRecordID = CType(nodTopNode.SelectSingleNode("BID").InnerText, Integer)
			stcRestoreFileRequest.intFileVersionID = CType(nodTopNode.SelectSingleNode("FVI").InnerText, Integer)
			stcRestoreFileRequest.strRestoreLocation = nodTopNode.SelectSingleNode("RL").InnerText

			Return stcRestoreFileRequest

		End Function
#End Region

#Region "Initiate Restore of Backup"
		'*****************************************************************************
		Friend Shared Function CreateInitiateRestoreOfBackupRequest(ByVal strOperationLocation As String, ByVal arlFilesToBeRestored As ArrayList, _
					 ByVal intRestoreLocation As Integer, ByVal intRestoreFileOption As Integer, ByVal strAlternateRestoreLocation As String, ByVal colDatabaseRestoreInfo As DatabaseRestoreInfoCollection) As String

			' Built by hand. The top element carries "T" and the scalar children OPL, RL, RFO and
			' ARL. It also holds "FLS", with one "F" per path stored in attribute "P", and "DBS",
			' with one database element per DatabaseRestoreInfo carrying seven attributes.
			Dim xmlDoc As XmlDocument = New XmlDocument
			Dim attType As XmlAttribute
			Dim nodTopNode As XmlNode
			Dim nodAlternateRestoreLocation As XmlNode
			Dim nodDatabaseRestoreInfo As XmlNode
			Dim nodFilesToBeRestored As XmlNode
			Dim nodFileToBeRestored As XmlNode
			Dim nodOperationLocation As XmlNode
			Dim nodRestoreFileOption As XmlNode
			Dim nodRestoreLocation As XmlNode
			Dim attFile As XmlAttribute
			Dim strMessage As String
			Dim strFileToBeRestored As String

			nodTopNode = xmlDoc.CreateElement(m_strNOD_UP)
			nodOperationLocation = xmlDoc.CreateElement("OPL")
			nodFilesToBeRestored = xmlDoc.CreateElement("FLS")
			nodRestoreLocation = xmlDoc.CreateElement("RL")
			nodRestoreFileOption = xmlDoc.CreateElement("RFO")
			nodAlternateRestoreLocation = xmlDoc.CreateElement("ARL")
			nodDatabaseRestoreInfo = xmlDoc.CreateElement("DBS")

			attType = xmlDoc.CreateAttribute("T")
			attType.Value = CStr(EventTypes.rsInitiateRestoreOfBackupRequest)
			nodTopNode.Attributes.Append(attType)

			nodOperationLocation.InnerText = strOperationLocation

			' Restore location and file option are integers sent as decimal text and parsed back
			' with CType.
			nodRestoreLocation.InnerText = intRestoreLocation.ToString
			nodRestoreFileOption.InnerText = intRestoreFileOption.ToString
			nodAlternateRestoreLocation.InnerText = strAlternateRestoreLocation

			' A Nothing list throws here. An empty list leaves FLS with no children, and FLS is
			' then left out of the message.
			For Each strFileToBeRestored In arlFilesToBeRestored

				nodFileToBeRestored = xmlDoc.CreateElement("F")

				attFile = xmlDoc.CreateAttribute("P")
				attFile.Value = strFileToBeRestored
				nodFileToBeRestored.Attributes.Append(attFile)

				nodFilesToBeRestored.AppendChild(nodFileToBeRestored)

			Next

			Dim attDatabase As XmlAttribute
			Dim nodDatabase As XmlNode
			' Entries are read by index from 0 to Count - 1, so a Count of 0 adds no database
			' element, and DBS is then left out.
			For i As Integer = 0 To colDatabaseRestoreInfo.Count - 1
				nodDatabase = xmlDoc.CreateElement(m_strNOD_DATABASE)

				attDatabase = xmlDoc.CreateAttribute("DD")
				attDatabase.Value = colDatabaseRestoreInfo(i).DestinationDatabase
				nodDatabase.Attributes.Append(attDatabase)
				attDatabase = xmlDoc.CreateAttribute("DS")
				attDatabase.Value = colDatabaseRestoreInfo(i).DestinationServer
				nodDatabase.Attributes.Append(attDatabase)
				attDatabase = xmlDoc.CreateAttribute("PW")
				attDatabase.Value = colDatabaseRestoreInfo(i).Password
				nodDatabase.Attributes.Append(attDatabase)
				attDatabase = xmlDoc.CreateAttribute("PB")
				attDatabase.Value = colDatabaseRestoreInfo(i).PathToBackupFile
				nodDatabase.Attributes.Append(attDatabase)
				attDatabase = xmlDoc.CreateAttribute("SDB")
				attDatabase.Value = colDatabaseRestoreInfo(i).SourceDatabaseName
				nodDatabase.Attributes.Append(attDatabase)
				attDatabase = xmlDoc.CreateAttribute("NT")
				' Written as "True" or "False" so the parser's CType to Boolean can read it back.
				attDatabase.Value = colDatabaseRestoreInfo(i).UseNTAuthentication.ToString
				nodDatabase.Attributes.Append(attDatabase)
				attDatabase = xmlDoc.CreateAttribute("US")
				attDatabase.Value = colDatabaseRestoreInfo(i).UserName
				nodDatabase.Attributes.Append(attDatabase)

				nodDatabaseRestoreInfo.AppendChild(nodDatabase)
			Next

			' ARL is always appended, even when empty, because the parser reads its InnerText
			' without checking. DBS and FLS are appended only when they have entries, and the
			' parser checks each for Nothing first.
			nodTopNode.AppendChild(nodAlternateRestoreLocation)

			If colDatabaseRestoreInfo.Count > 0 Then
				nodTopNode.AppendChild(nodDatabaseRestoreInfo)
			End If

			If arlFilesToBeRestored.Count > 0 Then
				nodTopNode.AppendChild(nodFilesToBeRestored)
			End If

			' These three are always appended because GetInitiateRestoreOfBackupRequest reads all
			' of them unconditionally.
			nodTopNode.AppendChild(nodOperationLocation)
			nodTopNode.AppendChild(nodRestoreFileOption)
			nodTopNode.AppendChild(nodRestoreLocation)

			xmlDoc.AppendChild(nodTopNode)

			strMessage = xmlDoc.OuterXml.ToString()
			Return strMessage

		End Function

		'*****************************************************************************
		Friend Shared Function GetInitiateRestoreOfBackupRequest(ByVal strMsg As String) As rsRestoreOfBackupInitiationRequest

			' Reads the scalar fields first, then the two lists. When FLS or DBS is absent, the
			' result still holds an empty ArrayList or collection, never Nothing, so callers can
			' iterate without a check.
			Dim nodTopNode As XmlNode
			Dim nodFileToBeRestored As XmlNode
			Dim nodDatabaseRestoreInfo As XmlNode

			Dim stcRestoreOfBackupInitiationRequest As rsRestoreOfBackupInitiationRequest

			Dim arlFilesToBeRestored As ArrayList
			Dim colDatabaseRestoreInfo As DatabaseRestoreInfoCollection

			nodTopNode = GetTopNode(strMsg)

			' RFO and RL must hold integer text, which the builder guarantees by writing
			' Integer.ToString.
			stcRestoreOfBackupInitiationRequest.intRestoreFileOption = CType(nodTopNode.SelectSingleNode("RFO").InnerText, Integer)
			stcRestoreOfBackupInitiationRequest.intRestoreLocation = CType(nodTopNode.SelectSingleNode("RL").InnerText, Integer)
			stcRestoreOfBackupInitiationRequest.strAlternateRestoreLocation = nodTopNode.SelectSingleNode("ARL").InnerText
			stcRestoreOfBackupInitiationRequest.strOperationLocation = nodTopNode.SelectSingleNode("OPL").InnerText

			arlFilesToBeRestored = New ArrayList

			If Not nodTopNode.SelectSingleNode("FLS") Is Nothing Then
				For Each nodFileToBeRestored In nodTopNode.SelectSingleNode("FLS").ChildNodes
					' Only the "P" attribute is read. Paths come back as strings in the order the
					' builder wrote them.
					arlFilesToBeRestored.Add(nodFileToBeRestored.Attributes.GetNamedItem("P").Value)
				Next
			End If

			colDatabaseRestoreInfo = New DatabaseRestoreInfoCollection

			If Not nodTopNode.SelectSingleNode("DBS") Is Nothing Then
				For Each nodDatabaseRestoreInfo In nodTopNode.SelectSingleNode("DBS").ChildNodes
					' A new object is made for each element so that every entry in the collection
					' is distinct.
					Dim tempDatabaseRestoreInfo As DatabaseRestoreInfo = New DatabaseRestoreInfo
					tempDatabaseRestoreInfo.DestinationDatabase = nodDatabaseRestoreInfo.Attributes.GetNamedItem("DD").Value
					tempDatabaseRestoreInfo.DestinationServer = nodDatabaseRestoreInfo.Attributes.GetNamedItem("DS").Value
					tempDatabaseRestoreInfo.Password = nodDatabaseRestoreInfo.Attributes.GetNamedItem("PW").Value
					tempDatabaseRestoreInfo.PathToBackupFile = nodDatabaseRestoreInfo.Attributes.GetNamedItem("PB").Value
					tempDatabaseRestoreInfo.SourceDatabaseName = nodDatabaseRestoreInfo.Attributes.GetNamedItem("SDB").Value
					' The "True" or "False" text written by the builder is converted back with
					' CType; any other text throws.
					tempDatabaseRestoreInfo.UseNTAuthentication = CType(nodDatabaseRestoreInfo.Attributes.GetNamedItem("NT").Value, Boolean)
					tempDatabaseRestoreInfo.UserName = nodDatabaseRestoreInfo.Attributes.GetNamedItem("US").Value
					colDatabaseRestoreInfo.Add(tempDatabaseRestoreInfo)
				Next
			End If

			stcRestoreOfBackupInitiationRequest.arlFilesToBeRestored = arlFilesToBeRestored
			stcRestoreOfBackupInitiationRequest.colDatabaseRestoreInfo = colDatabaseRestoreInfo

			Return stcRestoreOfBackupInitiationRequest

		End Function
#End Region

#Region "Initiate Restore of Transfer"
		'*****************************************************************************
		Friend Shared Function CreateInitiateRestoreOfTransferRequest(ByVal strOperationLocation As String, ByVal stcFilesToBeRestored As RestoreFileInfo(), _
							 ByVal intRestoreFileOption As Integer, ByVal strRestoreLocation As String, ByVal colDatabaseRestoreInfo As DatabaseRestoreInfoCollection, _
							 ByVal intBackupRecordID As Integer) As String

			' Differs from the backup form in several ways. It carries the backup record ID under
			' m_strNOD_OPERATION_ID, RL is free text rather than an integer, and there is no ARL.
			' Each "F" holds the source path as its text and the version ID in attribute "V".
			Dim xmlDoc As XmlDocument = New XmlDocument
			Dim attType As XmlAttribute
			Dim nodTopNode As XmlNode
			Dim nodDatabaseRestoreInfo As XmlNode
			Dim nodFilesToBeRestored As XmlNode
			Dim nodFileToBeRestored As XmlNode
			Dim nodOperationLocation As XmlNode
			Dim nodRestoreFileOption As XmlNode
			Dim nodRestoreLocation As XmlNode
			Dim nodTransferID As XmlNode
			Dim attFile As XmlAttribute
			Dim strMessage As String

			nodTopNode = xmlDoc.CreateElement(m_strNOD_UP)
			nodOperationLocation = xmlDoc.CreateElement("OPL")
			nodFilesToBeRestored = xmlDoc.CreateElement("FLS")
			nodRestoreLocation = xmlDoc.CreateElement("RL")
			nodRestoreFileOption = xmlDoc.CreateElement("RFO")
			nodDatabaseRestoreInfo = xmlDoc.CreateElement("DBS")
			nodTransferID = xmlDoc.CreateElement(m_strNOD_OPERATION_ID)

			attType = xmlDoc.CreateAttribute("T")
			attType.Value = CStr(EventTypes.rsInitiateRestoreOfTransferRequest)
			nodTopNode.Attributes.Append(attType)

			nodOperationLocation.InnerText = strOperationLocation

			nodRestoreFileOption.InnerText = intRestoreFileOption.ToString
			nodRestoreLocation.InnerText = strRestoreLocation
			' Read back by the parser with CInt into intOperationID.
			nodTransferID.InnerText = intBackupRecordID.ToString

			' A Nothing array throws here. An empty array leaves FLS with no children.
			For Each fileInfo As RestoreFileInfo In stcFilesToBeRestored
				nodFileToBeRestored = xmlDoc.CreateElement("F")

				attFile = xmlDoc.CreateAttribute("V")
				attFile.Value = fileInfo.intVersionID.ToString()
				nodFileToBeRestored.Attributes.Append(attFile)

				' The path is stored as element text here, whereas the backup form stores it in
				' attribute "P". The two parsers read it accordingly.
				nodFileToBeRestored.InnerText = fileInfo.strSourcePath

				nodFilesToBeRestored.AppendChild(nodFileToBeRestored)
			Next

			Dim attDatabase As XmlAttribute
			Dim nodDatabase As XmlNode
			' By position: the collection's own enumerator gives its keys, not its entries.
			For i As Integer = 0 To colDatabaseRestoreInfo.Count - 1
				Dim dbInfo As DatabaseRestoreInfo = colDatabaseRestoreInfo(i)
				nodDatabase = xmlDoc.CreateElement(m_strNOD_DATABASE)

				attDatabase = xmlDoc.CreateAttribute("DD")
				attDatabase.Value = dbInfo.DestinationDatabase
				nodDatabase.Attributes.Append(attDatabase)
				attDatabase = xmlDoc.CreateAttribute("DS")
				attDatabase.Value = dbInfo.DestinationServer
				nodDatabase.Attributes.Append(attDatabase)
				attDatabase = xmlDoc.CreateAttribute("PW")
				attDatabase.Value = dbInfo.Password
				nodDatabase.Attributes.Append(attDatabase)
				attDatabase = xmlDoc.CreateAttribute("PB")
				attDatabase.Value = dbInfo.PathToBackupFile
				nodDatabase.Attributes.Append(attDatabase)
				attDatabase = xmlDoc.CreateAttribute("SDB")
				attDatabase.Value = dbInfo.SourceDatabaseName
				nodDatabase.Attributes.Append(attDatabase)
				attDatabase = xmlDoc.CreateAttribute("NT")
				attDatabase.Value = dbInfo.UseNTAuthentication.ToString
				nodDatabase.Attributes.Append(attDatabase)
				attDatabase = xmlDoc.CreateAttribute("US")
				attDatabase.Value = dbInfo.UserName
				nodDatabase.Attributes.Append(attDatabase)

				nodDatabaseRestoreInfo.AppendChild(nodDatabase)
			Next

			' All six children are always appended, including empty FLS and DBS, so messages from
			' this builder always give the parser a files array rather than Nothing.
			nodTopNode.AppendChild(nodTransferID)
			nodTopNode.AppendChild(nodDatabaseRestoreInfo)
			nodTopNode.AppendChild(nodFilesToBeRestored)
			nodTopNode.AppendChild(nodOperationLocation)
			nodTopNode.AppendChild(nodRestoreFileOption)
			nodTopNode.AppendChild(nodRestoreLocation)

			xmlDoc.AppendChild(nodTopNode)

			strMessage = xmlDoc.OuterXml.ToString()
			Return strMessage

		End Function

		'*****************************************************************************
		Friend Shared Function GetInitiateRestoreOfTransferRequest(ByVal strMsg As String) As rsRestoreOfTransferInitiationRequest

			' Rebuilds the transfer restore request. stcFilesToBeRestored stays Nothing only if
			' FLS is absent; an FLS with no children gives a zero-length array.
			Dim nodTopNode As XmlNode
			Dim nodFileToBeRestored As XmlNode
			Dim nodDatabaseRestoreInfo As XmlNode

			Dim stcRestoreOfTransferInitiationRequest As rsRestoreOfTransferInitiationRequest

			Dim stcFilesToBeRestored As RestoreFileInfo() = Nothing
			Dim colDatabaseRestoreInfo As DatabaseRestoreInfoCollection

			nodTopNode = GetTopNode(strMsg)

			stcRestoreOfTransferInitiationRequest.intRestoreFileOption = CType(nodTopNode.SelectSingleNode("RFO").InnerText, Integer)
			stcRestoreOfTransferInitiationRequest.strRestoreLocation = nodTopNode.SelectSingleNode("RL").InnerText
			stcRestoreOfTransferInitiationRequest.strOperationLocation = nodTopNode.SelectSingleNode("OPL").InnerText
			' CInt applies the same string-to-Integer rules as CType, so empty or non-numeric text
			' throws.
			stcRestoreOfTransferInitiationRequest.intOperationID = CInt(nodTopNode.SelectSingleNode(m_strNOD_OPERATION_ID).InnerText)

			If Not nodTopNode.SelectSingleNode("FLS") Is Nothing Then
				' Sized from the child count and filled by position. For example, two "F" children
				' give indices 0 and 1, and intCnt ends at 2.
				ReDim stcFilesToBeRestored(nodTopNode.SelectSingleNode("FLS").ChildNodes.Count - 1)
				Dim intCnt As Integer = 0
				For Each nodFileToBeRestored In nodTopNode.SelectSingleNode("FLS").ChildNodes
					' A missing "V" attribute makes GetNamedItem return Nothing, and .Value then
					' throws.
					stcFilesToBeRestored(intCnt).intVersionID = CType(nodFileToBeRestored.Attributes.GetNamedItem("V").Value, Integer)
					stcFilesToBeRestored(intCnt).strSourcePath = nodFileToBeRestored.InnerText
					intCnt += 1
				Next
			End If

			' The collection is created even when DBS is absent, so the result never carries
			' Nothing for the database list.
			colDatabaseRestoreInfo = New DatabaseRestoreInfoCollection

			If Not nodTopNode.SelectSingleNode("DBS") Is Nothing Then
				For Each nodDatabaseRestoreInfo In nodTopNode.SelectSingleNode("DBS").ChildNodes
					Dim tempDatabaseRestoreInfo As DatabaseRestoreInfo = New DatabaseRestoreInfo
					tempDatabaseRestoreInfo.DestinationDatabase = nodDatabaseRestoreInfo.Attributes.GetNamedItem("DD").Value
					tempDatabaseRestoreInfo.DestinationServer = nodDatabaseRestoreInfo.Attributes.GetNamedItem("DS").Value
					tempDatabaseRestoreInfo.Password = nodDatabaseRestoreInfo.Attributes.GetNamedItem("PW").Value
					tempDatabaseRestoreInfo.PathToBackupFile = nodDatabaseRestoreInfo.Attributes.GetNamedItem("PB").Value
					tempDatabaseRestoreInfo.SourceDatabaseName = nodDatabaseRestoreInfo.Attributes.GetNamedItem("SDB").Value
					tempDatabaseRestoreInfo.UseNTAuthentication = CType(nodDatabaseRestoreInfo.Attributes.GetNamedItem("NT").Value, Boolean)
					tempDatabaseRestoreInfo.UserName = nodDatabaseRestoreInfo.Attributes.GetNamedItem("US").Value
					colDatabaseRestoreInfo.Add(tempDatabaseRestoreInfo)
				Next
			End If

			stcRestoreOfTransferInitiationRequest.stcFilesToBeRestored = stcFilesToBeRestored
			stcRestoreOfTransferInitiationRequest.colDatabaseRestoreInfo = colDatabaseRestoreInfo

			Return stcRestoreOfTransferInitiationRequest

		End Function
#End Region

#Region "Initiate Restore of Single File"
		'*****************************************************************************
		Friend Shared Function CreateInitiateRestoreOfSingleFileRequest(ByVal intVersionID As Integer, ByVal strRestoreLocation As String) As String

			' Sends the version ID as VID text and the restore location as RL;
			' GetInitiateRestoreOfSingleFileRequest reads both back by the same names.
			Dim xmlDoc As XmlDocument = New XmlDocument
			Dim nvpParamList As NodeNameAndValueCollection
			Dim strMessage As String

			nvpParamList = New NodeNameAndValueCollection
			nvpParamList.Add("VID", intVersionID.ToString())
			nvpParamList.Add("RL", strRestoreLocation)

			strMessage = MessageTranslator.CreateXML(EventTypes.rsInitiateRestoreOfSingleFileRequest, nvpParamList)

			Return strMessage

		End Function

		'*****************************************************************************
		Friend Shared Function GetInitiateRestoreOfSingleFileRequest(ByVal strMsg As String) As rsRestoreOfSingleFileRequest


			' VID must hold integer text for the CType below; RL is taken as is.
			Dim nodTopNode As XmlNode

			Dim stcSingleRestoreFileInitiationRequest As rsRestoreOfSingleFileRequest

			nodTopNode = GetTopNode(strMsg)

			stcSingleRestoreFileInitiationRequest.intVersionID = CType(nodTopNode.SelectSingleNode("VID").InnerText, Integer)
			stcSingleRestoreFileInitiationRequest.strRestoreLocation = nodTopNode.SelectSingleNode("RL").InnerText

			Return stcSingleRestoreFileInitiationRequest

		End Function
#End Region

#Region "Initiate Restore Reply"
		'*****************************************************************************
		Friend Shared Function CreateInitiateRestoreReply(ByVal blnSuccess As Boolean, ByVal strMsg As String) As String

			' Has the same SUC and message shape as the registry action reply; only the
			' rsInitiateRestoreReply event type differs.
			Dim xmlDoc As XmlDocument = New XmlDocument
			Dim nvpParamList As NodeNameAndValueCollection
			Dim strMessage As String

			nvpParamList = New NodeNameAndValueCollection
			nvpParamList.Add("SUC", blnSuccess.ToString())
			nvpParamList.Add(m_strNOD_MESSAGE, strMsg)

			strMessage = MessageTranslator.CreateXML(EventTypes.rsInitiateRestoreReply, nvpParamList)

			Return strMessage

		End Function

		'*****************************************************************************
		Friend Shared Function GetInitiateRestoreReply(ByVal strMsg As String) As rsRestoreInitiationReply


			' Parses a reply built by CreateInitiateRestoreReply. SUC must read back as a Boolean,
			' or CType throws.
			Dim nodTopNode As XmlNode

			Dim stcRestoreInitiationReply As rsRestoreInitiationReply

			nodTopNode = GetTopNode(strMsg)

			stcRestoreInitiationReply.blnSuccess = CType(nodTopNode.SelectSingleNode("SUC").InnerText, Boolean)
			stcRestoreInitiationReply.strMsg = nodTopNode.SelectSingleNode(m_strNOD_MESSAGE).InnerText

			Return stcRestoreInitiationReply

		End Function
#End Region

#Region "Restore State Changed Notification"
		'*****************************************************************************
		Friend Shared Function CreateRestoreStateChangedNotification(ByVal intReceiveID As Integer, ByVal strStatus As String) As String

			' The status text goes under the m_strNOD_START_TIME tag, and
			' GetRestoreStateChangedNotification reads Status from that same tag, so both sides
			' must change together.
			Dim xmlDoc As XmlDocument = New XmlDocument
			Dim nvpParamList As NodeNameAndValueCollection
			Dim strMessage As String

			nvpParamList = New NodeNameAndValueCollection
			nvpParamList.Add(m_strNOD_START_TIME, strStatus)
			nvpParamList.Add("ID", intReceiveID.ToString())

			strMessage = MessageTranslator.CreateXML(EventTypes.rsStateChangedNotification, nvpParamList)

			Return strMessage

		End Function

		'*****************************************************************************
		Friend Shared Function GetRestoreStateChangedNotification(ByVal strMsg As String) As rsStateUpdateNotification


			' Reads Status as raw text and the ID as an Integer. A missing tag or non-numeric ID
			' throws.
			Dim nodTopNode As XmlNode

			Dim stcResponse As rsStateUpdateNotification

			nodTopNode = GetTopNode(strMsg)

			stcResponse.Status = nodTopNode.SelectSingleNode(m_strNOD_START_TIME).InnerText
			' The value written from intReceiveID comes back here as RestoreID.
			stcResponse.RestoreID = CType(nodTopNode.SelectSingleNode("ID").InnerText, Integer)

			Return stcResponse

		End Function
#End Region

#Region "Restore Started Notification"
		'*****************************************************************************
		Friend Shared Function CreateRestoreStartedNotification(ByVal intReceiveID As Integer, ByVal dteStartTime As Date, ByVal strDestination As String, ByVal intBackupRecordID As Integer, ByVal intJobType As Integer) As String

			' Builds a restore-started notification with the receive ID, start time, destination,
			' backup record ID and job type.
			Dim xmlDoc As XmlDocument = New XmlDocument
			Dim nvpParamList As NodeNameAndValueCollection
			Dim strMessage As String

			nvpParamList = New NodeNameAndValueCollection
			nvpParamList.Add("ID", intReceiveID.ToString())
			' ToFileTime turns the Date into a Windows file time, a count of 100-nanosecond ticks.
			' A Local or Unspecified value is converted to UTC first, and Date.FromFileTime turns
			' the number back. A time earlier than the file-time epoch throws an
			' ArgumentOutOfRangeException.
			nvpParamList.Add("STT", dteStartTime.ToFileTime().ToString())
			nvpParamList.Add("DES", strDestination)
			' The backup record ID travels under the operation-ID tag, the same tag the transfer
			' restore request uses for its ID.
			nvpParamList.Add(m_strNOD_OPERATION_ID, intBackupRecordID.ToString())
			nvpParamList.Add("JT", intJobType.ToString)

			strMessage = MessageTranslator.CreateXML(EventTypes.rsStartedNotification, nvpParamList)

			Return strMessage

		End Function

#End Region

	End Class

End Namespace
