' Builds and parses the XML messages for station registration, drive inventory updates, fun ID
' validation, license listing and assignment, and remote restore initiation. Each message has a
' Create function that turns its arguments into an XML string and a Get function that reads such a
' string back into a structure. Each pair must therefore agree on every element and attribute
' name. The larger messages build an XmlDocument by hand, with the type code as attribute T on a
' root element named by m_strNOD_UP. The smaller ones pass name/value pairs to the shared
' CreateXML helper. Every Get function starts from GetTopNode and finds fields by name, so the
' order of single elements does not matter, but a missing required element makes InnerText throw a
' NullReferenceException.
Namespace ION_Engine
Partial Class MessageTranslator

#Region "Constants"

#End Region

   ''' <summary>
   ''' Puts a station's identity, hardware and OS details into a registration request. The fun ID
   ''' and the user-given name come from the arguments, the local IP comes from strLocalIP, and the
   ''' remaining values come from stcStationInfo.
   ''' </summary>
   Friend Shared Function CreateRegisterStationRequest(ByVal strFunID As String, ByVal strName As String, ByVal strLocalIP As String, ByVal stcStationInfo As StationInfo) As String

      Dim xdm As New Xml.XmlDocument

      Dim nodMain As Xml.XmlElement = xdm.CreateElement(m_strNOD_UP)
      Dim attType As Xml.XmlAttribute

      Dim nodFunID As Xml.XmlNode = xdm.CreateElement(m_strNOD_FUN_ID)
      Dim nodName As Xml.XmlNode = xdm.CreateElement(m_strNOD_NAME)
      Dim nodUniqueID As Xml.XmlNode = xdm.CreateElement(m_strNOD_UNIQUE_ID)
      Dim nodLocalIP As Xml.XmlNode = xdm.CreateElement("LIP")
      Dim nodListeningPort = xdm.CreateElement("POR")
      Dim nodMACAddress As Xml.XmlNode = xdm.CreateElement("MAC")
      Dim nodVersion As Xml.XmlNode = xdm.CreateElement("VER")
      Dim nodComputerName As Xml.XmlNode = xdm.CreateElement("CN")
      Dim nodDomainName As Xml.XmlNode = xdm.CreateElement("DN")
      Dim nodManufacturer As Xml.XmlNode = xdm.CreateElement("MANU")
      Dim nodModel As Xml.XmlNode = xdm.CreateElement("MOD")
      Dim nodOSFullName As Xml.XmlNode = xdm.CreateElement("OSF")
      Dim nodOSPlatform As Xml.XmlNode = xdm.CreateElement("OSP")
      Dim nodOSVersion As Xml.XmlNode = xdm.CreateElement("OSV")
      Dim nodProcessorClockSpeed As Xml.XmlNode = xdm.CreateElement("PRCLOCK")
      Dim nodProcessorCount As Xml.XmlNode = xdm.CreateElement("PRCOUNT")
      Dim nodProcessorDescription As Xml.XmlNode = xdm.CreateElement("PRD")
      Dim nodProcessorManufacturer As Xml.XmlNode = xdm.CreateElement("PRM")
      Dim nodProcessorName As Xml.XmlNode = xdm.CreateElement("PRN")
      Dim nodProcessorType As Xml.XmlNode = xdm.CreateElement("PRT")
      Dim nodProcessorVersion As Xml.XmlNode = xdm.CreateElement("PRV")
      Dim nodDownSpeed As Xml.XmlNode = xdm.CreateElement("DOWN")


      ' The up-speed child has the same name as the root element. GetRegisterStationRequest still
      ' finds it, because SelectSingleNode runs relative to the root and matches its direct child.
      Dim nodUpSpeed As Xml.XmlNode = xdm.CreateElement(m_strNOD_UP)
      Dim nodAudio As Xml.XmlNode = xdm.CreateElement("AUD")
      Dim nodNic As Xml.XmlNode = xdm.CreateElement("NIC")
      Dim nodVideo As Xml.XmlNode = xdm.CreateElement("VID")
      Dim nodEncryptLevel As Xml.XmlNode = xdm.CreateElement("ELE")
      Dim nodEncryptKey As Xml.XmlNode = xdm.CreateElement("ELK")
      Dim nodDPI As Xml.XmlNode = xdm.CreateElement("DPI")
      Dim nodTimeZone As Xml.XmlNode = xdm.CreateElement("TZO")

      ' The T attribute tells the receiver which Get function applies. The EventTypes value is
      ' turned into text when it is assigned to the attribute.
      attType = xdm.CreateAttribute("T")
      attType.Value = EventTypes.RegistrationRequest

      nodMain.Attributes.Append(attType)
      nodFunID.InnerText = strFunID
      nodName.InnerText = strName
      ' Numeric fields are written with ToString so that the reader's CInt or CShort can convert
      ' them back. If a field's type changes on one side, the matching conversion on the other
      ' side must change too.
      nodMACAddress.InnerText = stcStationInfo.MACAddress
      nodListeningPort.InnerText = stcStationInfo.ListeningPort.ToString
      nodUniqueID.InnerText = stcStationInfo.UniqueID
      nodVersion.InnerText = stcStationInfo.Version
      nodComputerName.InnerText = stcStationInfo.ComputerName
      nodDomainName.InnerText = stcStationInfo.DomainName
      nodManufacturer.InnerText = stcStationInfo.Manufacturer
      nodModel.InnerText = stcStationInfo.Model
      nodOSFullName.InnerText = stcStationInfo.OSFullName
      nodOSPlatform.InnerText = stcStationInfo.OSPlatform
      nodOSVersion.InnerText = stcStationInfo.OSVersion
      nodProcessorClockSpeed.InnerText = stcStationInfo.ProcessorClockSpeed
      nodProcessorCount.InnerText = stcStationInfo.ProcessorCount.ToString
      nodProcessorDescription.InnerText = stcStationInfo.ProcessorDescription
      nodProcessorManufacturer.InnerText = stcStationInfo.ProcessorManufacturer
      nodProcessorName.InnerText = stcStationInfo.ProcessorName
      nodProcessorType.InnerText = stcStationInfo.ProcessorType.ToString
      nodProcessorVersion.InnerText = stcStationInfo.ProcessorVersion
      nodDownSpeed.InnerText = stcStationInfo.DownSpeed
      nodUpSpeed.InnerText = stcStationInfo.UpSpeed
      nodAudio.InnerText = stcStationInfo.Audio
      nodNic.InnerText = stcStationInfo.Nic
      nodVideo.InnerText = stcStationInfo.Video
      nodDPI.InnerText = stcStationInfo.DPI.ToString
      nodTimeZone.InnerText = stcStationInfo.TimeZone.ToString

      nodEncryptKey.InnerText = "TODO"
      ' The encryption level is sent as 1 in every request, and GetRegisterStationRequest reads it
      ' back with CInt.
      nodEncryptLevel.InnerText = "1"

      ' LIP is the only field that GetRegisterStationRequest treats as optional among those that
      ' existed before DPI and TZO, so readers accept messages that lack it.
      nodLocalIP.InnerText = strLocalIP

      ' The append order only sets the serialized layout. The reader looks up every field by name,
      ' so reordering these lines does not affect parsing.
      nodMain.AppendChild(nodFunID)
      nodMain.AppendChild(nodMACAddress)
      nodMain.AppendChild(nodName)
      nodMain.AppendChild(nodUniqueID)
      nodMain.AppendChild(nodVersion)
      nodMain.AppendChild(nodComputerName)
      nodMain.AppendChild(nodListeningPort)
      nodMain.AppendChild(nodDomainName)
      nodMain.AppendChild(nodManufacturer)
      nodMain.AppendChild(nodModel)
      nodMain.AppendChild(nodOSFullName)
      nodMain.AppendChild(nodOSPlatform)
      nodMain.AppendChild(nodOSVersion)
      nodMain.AppendChild(nodProcessorClockSpeed)
      nodMain.AppendChild(nodProcessorCount)
      nodMain.AppendChild(nodProcessorDescription)
      nodMain.AppendChild(nodProcessorManufacturer)
      nodMain.AppendChild(nodProcessorName)
      nodMain.AppendChild(nodProcessorType)
      nodMain.AppendChild(nodProcessorVersion)
      nodMain.AppendChild(nodDownSpeed)
      nodMain.AppendChild(nodUpSpeed)
      nodMain.AppendChild(nodAudio)
      nodMain.AppendChild(nodNic)
      nodMain.AppendChild(nodVideo)
      nodMain.AppendChild(nodEncryptLevel)
      nodMain.AppendChild(nodEncryptKey)
      nodMain.AppendChild(nodLocalIP)
      nodMain.AppendChild(nodDPI)
      nodMain.AppendChild(nodTimeZone)

      ' The root becomes the document element, so the returned text starts with the root tag. No
      ' XML declaration is added.
      xdm.AppendChild(nodMain)

      Return xdm.OuterXml.ToString

   End Function

   ''' <summary>
   ''' Rebuilds a StationInfo from a registration request. Every field except LIP, DPI and TZO is
   ''' required: a missing element makes InnerText throw. Non-numeric text in POR, PRCOUNT, PRT or
   ''' ELE makes the conversion throw InvalidCastException.
   ''' </summary>
   Friend Shared Function GetRegisterStationRequest(ByVal strMsg As String) As StationInfo

      Dim nodMain As Xml.XmlNode = GetTopNode(strMsg)
      Dim stcStationInfo As New StationInfo

      ' FunID is filled from the message, even though the sender passes it as its own argument and
      ' not inside StationInfo.
      stcStationInfo.FunID = nodMain.SelectSingleNode(m_strNOD_FUN_ID).InnerText
      stcStationInfo.MACAddress = nodMain.SelectSingleNode("MAC").InnerText
      stcStationInfo.UniqueID = nodMain.SelectSingleNode(m_strNOD_UNIQUE_ID).InnerText
      stcStationInfo.ComputerName = nodMain.SelectSingleNode("CN").InnerText
      stcStationInfo.Version = nodMain.SelectSingleNode("VER").InnerText
      stcStationInfo.ListeningPort = CInt(nodMain.SelectSingleNode("POR").InnerText)
      stcStationInfo.DomainName = nodMain.SelectSingleNode("DN").InnerText
      ' The element named by m_strNOD_NAME, written from strName, is stored in UserGivenName.
      stcStationInfo.UserGivenName = nodMain.SelectSingleNode(m_strNOD_NAME).InnerText
      stcStationInfo.Manufacturer = nodMain.SelectSingleNode("MANU").InnerText
      stcStationInfo.Model = nodMain.SelectSingleNode("MOD").InnerText
      stcStationInfo.OSFullName = nodMain.SelectSingleNode("OSF").InnerText
      stcStationInfo.OSPlatform = nodMain.SelectSingleNode("OSP").InnerText
      stcStationInfo.OSVersion = nodMain.SelectSingleNode("OSV").InnerText
      stcStationInfo.ProcessorClockSpeed = nodMain.SelectSingleNode("PRCLOCK").InnerText
      stcStationInfo.ProcessorCount = CShort(nodMain.SelectSingleNode("PRCOUNT").InnerText)
      stcStationInfo.ProcessorDescription = nodMain.SelectSingleNode("PRD").InnerText
      stcStationInfo.ProcessorManufacturer = nodMain.SelectSingleNode("PRM").InnerText
      stcStationInfo.ProcessorName = nodMain.SelectSingleNode("PRN").InnerText
      stcStationInfo.ProcessorType = CShort(nodMain.SelectSingleNode("PRT").InnerText)
      stcStationInfo.ProcessorVersion = nodMain.SelectSingleNode("PRV").InnerText
      stcStationInfo.UpSpeed = nodMain.SelectSingleNode(m_strNOD_UP).InnerText
      stcStationInfo.DownSpeed = nodMain.SelectSingleNode("DOWN").InnerText
      stcStationInfo.Audio = nodMain.SelectSingleNode("AUD").InnerText
      stcStationInfo.Nic = nodMain.SelectSingleNode("NIC").InnerText
      stcStationInfo.Video = nodMain.SelectSingleNode("VID").InnerText
      ' ELK text is copied as is, while ELE must hold text that converts to an Integer.
      stcStationInfo.EncryptKey = nodMain.SelectSingleNode("ELK").InnerText
      stcStationInfo.EncryptLevel = CInt(nodMain.SelectSingleNode("ELE").InnerText)
      ' When LIP is absent, LocalIP is set to an empty string and no exception is raised.
      If Not nodMain.SelectSingleNode("LIP") Is Nothing Then
         stcStationInfo.LocalIP = nodMain.SelectSingleNode("LIP").InnerText
      Else
         stcStationInfo.LocalIP = ""
      End If        'New 1.1 - node for local ip address

      ' DPI falls back to 0 when the element is absent or not numeric. A fractional value such as
      ' 96.5 passes IsNumeric, and CInt rounds it to the even neighbour, giving 96.
      If Not nodMain.SelectSingleNode("DPI") Is Nothing Then
         If IsNumeric(nodMain.SelectSingleNode("DPI").InnerText) Then
            stcStationInfo.DPI = CInt(nodMain.SelectSingleNode("DPI").InnerText)
         Else
            stcStationInfo.DPI = 0
         End If
      Else
         stcStationInfo.DPI = 0
      End If
      ' TimeZone falls back to -5 both when TZO is absent and when its text is not numeric. A
      ' receiver therefore cannot tell a real -5 from a defaulted one.
      If Not nodMain.SelectSingleNode("TZO") Is Nothing Then
         If IsNumeric(nodMain.SelectSingleNode("TZO").InnerText) Then
            stcStationInfo.TimeZone = CInt(nodMain.SelectSingleNode("TZO").InnerText)
         Else
            stcStationInfo.TimeZone = -5
         End If
      Else
         stcStationInfo.TimeZone = -5
      End If

      Return (stcStationInfo)

   End Function

   ''' <summary>
   ''' Builds the registration reply from three name/value pairs through CreateXML. CStr writes the
   ''' success flag as "True" or "False", which CBool in GetRegisterStationReply reads back.
   ''' </summary>
   Friend Shared Function CreateRegisterStationReply(ByVal blnSuccess As Boolean, ByVal intStationID As Integer, ByVal strMsg As String) As String

      Dim xmlDoc As New Xml.XmlDocument
      Dim collParams As New NodeNameAndValueCollection

      collParams.Add("SUC", CStr(blnSuccess))
      collParams.Add(m_strNOD_STATION_ID, intStationID.ToString)
      collParams.Add(m_strNOD_MESSAGE, strMsg)

      Return CreateXML(EventTypes.RegistrationReply, collParams)

   End Function

   ''' <summary>
   ''' All three reply elements are required. A station ID that does not convert to an Integer makes
   ''' CInt throw InvalidCastException.
   ''' </summary>
   Friend Shared Function GetRegisterStationReply(ByVal strMsg As String) As RegisterStationReply

      Dim nodMain As Xml.XmlNode = GetTopNode(strMsg)
      Dim stcRR As New RegisterStationReply

      stcRR.blnSuccess = CBool(nodMain.SelectSingleNode("SUC").InnerText)
      stcRR.intStationID = CInt(nodMain.SelectSingleNode(m_strNOD_STATION_ID).InnerText)
      stcRR.strMsg = nodMain.SelectSingleNode(m_strNOD_MESSAGE).InnerText

      Return stcRR

   End Function

   ''' <summary>
   ''' Writes one D element per logical drive under a DRV container. Every drive property is stored
   ''' as an attribute, not as child text.
   ''' </summary>
   Friend Shared Function CreateDriveInfoUpdate(ByVal strFunID As String, ByVal stcDriveInfo() As LocalComputer.LogicalDriveInfo) As String

      Dim xdm As New Xml.XmlDocument
      Dim attType As Xml.XmlAttribute
      Dim nodFunID As Xml.XmlNode
      Dim nodDrivesInfo As Xml.XmlNode
      Dim nodMain As Xml.XmlNode

      nodMain = xdm.CreateElement(m_strNOD_UP)
      nodFunID = xdm.CreateElement(m_strNOD_FUN_ID)
      nodDrivesInfo = xdm.CreateElement("DRV")

      attType = xdm.CreateAttribute("T")
      attType.Value = EventTypes.DriveInfoUpdate
      nodMain.Attributes.Append(attType)

      nodFunID.InnerText = strFunID

      Dim stcDrive As LocalComputer.LogicalDriveInfo
      Dim nodDriveI As Xml.XmlNode
      Dim attDriveI As Xml.XmlAttribute

      ' An empty array produces an empty DRV element, which GetDriveInfoUpdate turns into a
      ' zero-length array.
      For Each stcDrive In stcDriveInfo
         nodDriveI = xdm.CreateElement("D")
         attDriveI = xdm.CreateAttribute("C")
         ' In Visual Basic, CInt of True is -1 and CInt of False is 0, so C holds "-1" or "0". On
         ' the reader side, CBool maps any nonzero numeric string back to True and "0" to False.
         attDriveI.Value = CInt(stcDrive.blnCompressed).ToString
         nodDriveI.Attributes.Append(attDriveI)

         attDriveI = xdm.CreateAttribute("DT")
         attDriveI.Value = stcDrive.shtDriveType.ToString
         nodDriveI.Attributes.Append(attDriveI)

         attDriveI = xdm.CreateAttribute("FS")
         ' Free and total space are written as full Long text and read back with CLng, so sizes
         ' above the Integer range survive the round trip.
         attDriveI.Value = stcDrive.lngFreeSpace.ToString
         nodDriveI.Attributes.Append(attDriveI)

         attDriveI = xdm.CreateAttribute("TS")
         attDriveI.Value = stcDrive.lngTotalSpace.ToString
         nodDriveI.Attributes.Append(attDriveI)

         attDriveI = xdm.CreateAttribute("FI")
         attDriveI.Value = stcDrive.strFileSystem
         nodDriveI.Attributes.Append(attDriveI)

         attDriveI = xdm.CreateAttribute("L")
         attDriveI.Value = stcDrive.strLetter
         nodDriveI.Attributes.Append(attDriveI)

         attDriveI = xdm.CreateAttribute("SN")
         attDriveI.Value = stcDrive.strSerialNumber
         nodDriveI.Attributes.Append(attDriveI)

         attDriveI = xdm.CreateAttribute("SP")
         attDriveI.Value = stcDrive.strSpeed
         nodDriveI.Attributes.Append(attDriveI)

         ' Drives are appended in array order. The reader fills its array by index in the same
         ' order, so positions are kept.
         nodDrivesInfo.AppendChild(nodDriveI)
      Next

      nodMain.AppendChild(nodFunID)
      nodMain.AppendChild(nodDrivesInfo)
      xdm.AppendChild(nodMain)

      ' The document element is the root built above, holding the fun ID first and then the drive
      ' list.
      Dim strRET As String = xdm.OuterXml.ToString : Return strRET

   End Function

   ''' <summary>
   ''' Rebuilds the drive array in document order. The array is sized from the number of DRV
   ''' children, so each child fills exactly one slot.
   ''' </summary>
   Friend Shared Function GetDriveInfoUpdate(ByVal strMsg As String) As DriveInfoUpdate
      Dim nodMain As Xml.XmlNode = GetTopNode(strMsg)
      Dim stcDI As New DriveInfoUpdate
      ' With zero children the upper bound is -1, which Visual Basic treats as an empty array, not
      ' an error. A missing DRV element throws before this point.
      Dim stcDrives(nodMain.SelectSingleNode("DRV").ChildNodes.Count - 1) As LocalComputer.LogicalDriveInfo
      Dim nodChild As Xml.XmlNode
      Dim I As Integer

      I = 0
      ' Every attribute is required. If one is missing, GetNamedItem returns Nothing and reading
      ' .Value throws. DT must fit a Short, and FS and TS must fit a Long.
      For Each nodChild In nodMain.SelectSingleNode("DRV").ChildNodes
         stcDrives(I).blnCompressed = CBool(nodChild.Attributes.GetNamedItem("C").Value)
         stcDrives(I).shtDriveType = CShort(nodChild.Attributes.GetNamedItem("DT").Value)
         stcDrives(I).lngFreeSpace = CLng(nodChild.Attributes.GetNamedItem("FS").Value)
         stcDrives(I).lngTotalSpace = CLng(nodChild.Attributes.GetNamedItem("TS").Value)
         stcDrives(I).strFileSystem = nodChild.Attributes.GetNamedItem("FI").Value
         stcDrives(I).strLetter = nodChild.Attributes.GetNamedItem("L").Value
         stcDrives(I).strSerialNumber = nodChild.Attributes.GetNamedItem("SN").Value
         stcDrives(I).strSpeed = nodChild.Attributes.GetNamedItem("SP").Value
         I = I + 1
      Next

      ' The fun ID is read after the drive loop. This order is harmless, because both lookups
      ' start from nodMain.
      stcDI.strFunID = nodMain.SelectSingleNode(m_strNOD_FUN_ID).InnerText
      stcDI.stcDriveInfo = stcDrives

      Return stcDI

   End Function

   ''' <summary>
   ''' Carries only the fun ID. GetValidateFunIDRequest reads it back under the same element name.
   ''' </summary>
   Friend Shared Function CreateValidateFunIDRequest(ByVal strFunID As String) As String
      Dim xmlDoc As New Xml.XmlDocument
      Dim collParams As New NodeNameAndValueCollection

      collParams.Add(m_strNOD_FUN_ID, CStr(strFunID))

      Return CreateXML(EventTypes.ValidateFunIDRequest, collParams)
   End Function

   Friend Shared Function GetValidateFunIDRequest(ByVal strMsg As String) As ValidateFunIDRequest
      Dim nodMain As Xml.XmlNode = GetTopNode(strMsg)
      Dim stcIDInfo As New ValidateFunIDRequest

      stcIDInfo.strFunID = nodMain.SelectSingleNode(m_strNOD_FUN_ID).InnerText

      Return stcIDInfo
   End Function

   ''' <summary>
   ''' Sends the fun ID back together with the validity flag and a message. The flag goes out
   ''' through CStr and comes back through CBool.
   ''' </summary>
   Friend Shared Function CreateValidateFunIDReply(ByVal strFunID As String, ByVal blnValid As Boolean, ByVal strMessage As String) As String

      Dim xmlDoc As New Xml.XmlDocument
      Dim collParams As New NodeNameAndValueCollection

      collParams.Add(m_strNOD_FUN_ID, strFunID)
      collParams.Add(m_strNOD_VALID, CStr(blnValid))
      collParams.Add(m_strNOD_MESSAGE, strMessage)

      Return CreateXML(EventTypes.ValidateFunIDReply, collParams)
   End Function

   ''' <summary>
   ''' All three elements are required. A validity text that CBool cannot convert throws
   ''' InvalidCastException.
   ''' </summary>
   Friend Shared Function GetValidateFunIDReply(ByVal strMsg As String) As ValidateFunIDReply

      Dim nodMain As Xml.XmlNode = GetTopNode(strMsg)
      Dim stcValidateFunIDReply As New ValidateFunIDReply

      stcValidateFunIDReply.strFunID = nodMain.SelectSingleNode(m_strNOD_FUN_ID).InnerText
      stcValidateFunIDReply.blnValid = CBool(nodMain.SelectSingleNode(m_strNOD_VALID).InnerText)
      stcValidateFunIDReply.strMsg = nodMain.SelectSingleNode(m_strNOD_MESSAGE).InnerText

      Return stcValidateFunIDReply

   End Function


   ''' <summary>
   ''' Same layout as the fun ID validation request. Only the event type differs.
   ''' </summary>
   Friend Shared Function CreateLicenseInfoRequest(ByVal strFunID As String) As String
      Dim xmlDoc As New Xml.XmlDocument
      Dim collParams As New NodeNameAndValueCollection

      collParams.Add(m_strNOD_FUN_ID, CStr(strFunID))

      Return CreateXML(EventTypes.LicenseInfoRequest, collParams)
   End Function

   ''' <summary>
   ''' Reads only the fun ID, so the receiver decides which licenses to return from that value
   ''' alone.
   ''' </summary>
   Friend Shared Function GetLicenseInfoRequest(ByVal strMsg As String) As LicenseInfoRequest
      Dim nodMain As Xml.XmlNode = GetTopNode(strMsg)
      Dim stcIDInfo As New LicenseInfoRequest


      stcIDInfo.strFunID = nodMain.SelectSingleNode(m_strNOD_FUN_ID).InnerText

      Return stcIDInfo
   End Function

   ''' <summary>
   ''' Writes one L element per license under LIF, with all of a license's properties as attributes.
   ''' The permission and expiry flags go out through CStr as "True" or "False".
   ''' </summary>
   Friend Shared Function CreateLicenseInfoReply(ByVal strFunID As String, ByVal stcLicenseInfo() As LicenseInfo) As String

      Dim xdm As New Xml.XmlDocument
      Dim attType As Xml.XmlAttribute
      Dim nodFunID As Xml.XmlNode
      Dim nodLicenses As Xml.XmlNode
      Dim nodMain As Xml.XmlNode

      nodMain = xdm.CreateElement(m_strNOD_UP)
      nodFunID = xdm.CreateElement(m_strNOD_FUN_ID)
      nodLicenses = xdm.CreateElement("LIF")

      attType = xdm.CreateAttribute("T")
      attType.Value = EventTypes.LicenseInfoReply
      nodMain.Attributes.Append(attType)

      nodFunID.InnerText = strFunID

      Dim stcLicense As LicenseInfo
      Dim nodLicI As Xml.XmlNode
      Dim attLicI As Xml.XmlAttribute

      For Each stcLicense In stcLicenseInfo
         nodLicI = xdm.CreateElement("L")
         attLicI = xdm.CreateAttribute(m_strNOD_LICENSE_ID)
         attLicI.Value = stcLicense.intLicenseID.ToString
         nodLicI.Attributes.Append(attLicI)

         attLicI = xdm.CreateAttribute("LT")
         attLicI.Value = stcLicense.strLicenseType
         nodLicI.Attributes.Append(attLicI)

         attLicI = xdm.CreateAttribute(m_strNOD_STATION_ID)
         attLicI.Value = stcLicense.intStationID.ToString
         nodLicI.Attributes.Append(attLicI)

         attLicI = xdm.CreateAttribute(m_strNOD_NAME)
         attLicI.Value = stcLicense.strStationUserGivenName
         nodLicI.Attributes.Append(attLicI)

         attLicI = xdm.CreateAttribute("CB")
         attLicI.Value = CStr(stcLicense.blnCanBackup)
         nodLicI.Attributes.Append(attLicI)

         attLicI = xdm.CreateAttribute("CS")
         attLicI.Value = CStr(stcLicense.blnCanSend)
         nodLicI.Attributes.Append(attLicI)

         attLicI = xdm.CreateAttribute("CR")
         attLicI.Value = CStr(stcLicense.blnCanReceive)
         nodLicI.Attributes.Append(attLicI)

         attLicI = xdm.CreateAttribute("M")
         attLicI.Value = CStr(stcLicense.blnCanMonitor)
         nodLicI.Attributes.Append(attLicI)


         attLicI = xdm.CreateAttribute("EX")
         attLicI.Value = CStr(stcLicense.blnExpires)
         nodLicI.Attributes.Append(attLicI)

         attLicI = xdm.CreateAttribute("EXD")
         ' CStr formats the expiration using the sender's current culture. GetLicenseInfoReply
         ' parses it with the exact pattern M/d/yyyy in the culture named by
         ' m_str4646_LANGUAGE_TAG_ENLGISH. The round trip therefore only works when the sender's
         ' text matches that pattern with no time part.
         attLicI.Value = CStr(stcLicense.dteExpiration)
         nodLicI.Attributes.Append(attLicI)

         nodLicenses.AppendChild(nodLicI)
      Next

      nodMain.AppendChild(nodFunID)
      nodMain.AppendChild(nodLicenses)
      xdm.AppendChild(nodMain)

      Return xdm.OuterXml.ToString

   End Function

   ''' <summary>
   ''' Rebuilds the license array in document order. The array is sized from the LIF child count, so
   ''' an empty LIF gives a zero-length array.
   ''' </summary>
   Friend Shared Function GetLicenseInfoReply(ByVal strMsg As String) As LicenseInfoReply

      Dim nodMain As Xml.XmlNode = GetTopNode(strMsg)
      Dim stcLicenses(nodMain.SelectSingleNode("LIF").ChildNodes.Count - 1) As LicenseInfo
      Dim nodChild As Xml.XmlNode
      Dim I As Integer
      Dim stcLicenseInfoReply As New LicenseInfoReply

      I = 0
      For Each nodChild In nodMain.SelectSingleNode("LIF").ChildNodes
         ' Every attribute is required. License and station IDs must convert to Integer, and the
         ' four permission flags plus EX must convert with CBool.
         stcLicenses(I).intLicenseID = CInt(nodChild.Attributes.GetNamedItem(m_strNOD_LICENSE_ID).Value)
         stcLicenses(I).strLicenseType = CStr(nodChild.Attributes.GetNamedItem("LT").Value)
         stcLicenses(I).blnCanBackup = CBool(nodChild.Attributes.GetNamedItem("CB").Value)
         stcLicenses(I).blnCanSend = CBool(nodChild.Attributes.GetNamedItem("CS").Value)
         stcLicenses(I).blnCanReceive = CBool(nodChild.Attributes.GetNamedItem("CR").Value)
         stcLicenses(I).blnCanMonitor = CBool(nodChild.Attributes.GetNamedItem("M").Value)
         stcLicenses(I).intStationID = CInt(nodChild.Attributes.GetNamedItem(m_strNOD_STATION_ID).Value)
         stcLicenses(I).strStationUserGivenName = nodChild.Attributes.GetNamedItem(m_strNOD_NAME).Value
         stcLicenses(I).blnExpires = CBool(nodChild.Attributes.GetNamedItem("EX").Value)
         ' ParseExact throws FormatException for text that does not match the pattern, for example
         ' a two-digit year or an added time of day. M and d each accept one or two digits.
         stcLicenses(I).dteExpiration = Date.ParseExact(nodChild.Attributes.GetNamedItem("EXD").Value, "M/d/yyyy", System.Globalization.CultureInfo.GetCultureInfoByIetfLanguageTag(m_str4646_LANGUAGE_TAG_ENLGISH))


         I = I + 1
      Next

      stcLicenseInfoReply.strFunID = nodMain.SelectSingleNode(m_strNOD_FUN_ID).InnerText
      stcLicenseInfoReply.stcLicenseInfo = stcLicenses

      Return stcLicenseInfoReply

   End Function


   ''' <summary>
   ''' Station and license IDs are written as integer text, and GetApplyLicenseRequest converts both
   ''' back with CInt.
   ''' </summary>
   Friend Shared Function CreateApplyLicenseRequest(ByVal intStationID As Integer, ByVal intLicenseID As Integer) As String
      Dim xmlDoc As New Xml.XmlDocument
      Dim collParams As New NodeNameAndValueCollection

      collParams.Add(m_strNOD_STATION_ID, intStationID.ToString)
      collParams.Add(m_strNOD_LICENSE_ID, intLicenseID.ToString)

      Return CreateXML(EventTypes.ApplyLicenseRequest, collParams)
   End Function

   Friend Shared Function GetApplyLicenseRequest(ByVal strMsg As String) As ApplyLicenseRequest
      Dim nodMain As Xml.XmlNode = GetTopNode(strMsg)
      Dim stcApp As New ApplyLicenseRequest

      ' The license ID is checked first, so a bad value raises an exception that includes the
      ' offending text. The station ID has no such check, and a bad value shows up as
      ' InvalidCastException from CInt. IsNumeric accepts "2.5", which CInt then rounds to 2.
      If Not IsNumeric(nodMain.SelectSingleNode(m_strNOD_LICENSE_ID).InnerText) Then
         Throw New Exception("License ID is not numeric [" & nodMain.SelectSingleNode(m_strNOD_LICENSE_ID).InnerText & "]")
      End If

      stcApp.intStationID = CInt(nodMain.SelectSingleNode(m_strNOD_STATION_ID).InnerText)
      stcApp.intLicenseID = CInt(nodMain.SelectSingleNode(m_strNOD_LICENSE_ID).InnerText)

      Return stcApp
   End Function


   ''' <summary>
   ''' Carries only the success flag and a message. The request's IDs are not sent back.
   ''' </summary>
   Friend Shared Function CreateApplyLicenseReply(ByVal blnSuccess As Boolean, ByVal strMessage As String) As String
      Dim xmlDoc As New Xml.XmlDocument
      Dim collParams As New NodeNameAndValueCollection

      collParams.Add("SUC", CStr(blnSuccess))
      collParams.Add(m_strNOD_MESSAGE, strMessage)

      Return CreateXML(EventTypes.ApplyLicenseReply, collParams)

   End Function

   ''' <summary>
   ''' Both elements are required. The flag must be text that CBool accepts, such as "True" or
   ''' "False".
   ''' </summary>
   Friend Shared Function GetApplyLicenseReply(ByVal strMsg As String) As ApplyLicenseReply
      Dim nodMain As Xml.XmlNode = GetTopNode(strMsg)
      Dim stcApplyLicenseReply As New ApplyLicenseReply

      stcApplyLicenseReply.blnSuccess = CBool(nodMain.SelectSingleNode("SUC").InnerText)
      stcApplyLicenseReply.strMessage = nodMain.SelectSingleNode(m_strNOD_MESSAGE).InnerText

      Return stcApplyLicenseReply
   End Function



   '''*****************************************************************************
   ''' <summary>
   ''' This is the first request for re-store of any operation... 
   ''' </summary>
   ''' <param name="stcFilesToBeRestored">Will Be Nothing if Job Restore</param>
   Friend Shared Function CreateRemoteRestoreInitiationRequest(ByVal strStationName As String, _
                                                         ByVal strJobName As String, _
                                                         ByVal intBackupRecordID As Integer, _
                                                         ByVal intRestoreID As Integer, _
                                                         ByVal stcFilesToBeRestored() As RestoreFileInfo) As String

      ' Built by hand, so the file list can nest under FI.
      Dim xdm As New Xml.XmlDocument
      Dim attType As Xml.XmlAttribute

      Dim nodMain As Xml.XmlNode = xdm.CreateElement(m_strNOD_UP)
      attType = xdm.CreateAttribute("T")
      ' The type code here is a numeric literal, turned into text on assignment, rather than an
      ' EventTypes member.
      attType.Value = 500
      nodMain.Attributes.Append(attType)

      ' The station name is stored in the element named by m_strNOD_START_TIME, and
      ' GetRemoteRestoreInitiationRequest reads it from the same name. Both sides must change
      ' together.
      Dim nodBackupRecord As Xml.XmlNode = xdm.CreateElement(m_strNOD_START_TIME)
      Dim nodBackupID As Xml.XmlNode = xdm.CreateElement("BID")
      Dim nodJobName As Xml.XmlNode = xdm.CreateElement("JOB")
      Dim nodRestoreID As Xml.XmlNode = xdm.CreateElement("RID")
      Dim nodFiles As Xml.XmlNode = xdm.CreateElement("FI")


      nodBackupRecord.InnerText = strStationName
      nodBackupID.InnerText = intBackupRecordID.ToString
      nodJobName.InnerText = strJobName
      nodRestoreID.InnerText = intRestoreID.ToString


      ' When no files are given, FI is still appended but left empty. The reader decodes an empty
      ' FI as a zero-length file array.
      If Not stcFilesToBeRestored Is Nothing Then

         'don't do files If No Files were Requested...we already did all the job steps

         Dim attVersion As Xml.XmlAttribute
         Dim nodFilei As Xml.XmlNode

         For Each stcFile As RestoreFileInfo In stcFilesToBeRestored

            ' Each file becomes an F element, with its version ID in attribute V and its source
            ' path as the element text.
            nodFilei = xdm.CreateElement("F")
            attVersion = xdm.CreateAttribute("V")
            attVersion.Value = stcFile.intVersionID.ToString
            nodFilei.Attributes.Append(attVersion)
            nodFilei.InnerText = stcFile.strSourcePath
            nodFiles.AppendChild(nodFilei)
         Next


      End If

      nodMain.AppendChild(nodBackupRecord)
      nodMain.AppendChild(nodBackupID)
      nodMain.AppendChild(nodJobName)
      nodMain.AppendChild(nodRestoreID)
      nodMain.AppendChild(nodFiles)

      ' Unlike the other hand-built messages, this root is never appended to xdm. OuterXml of the
      ' detached node still serializes the node and all its children.
      Return nodMain.OuterXml

   End Function

   ''' <summary>
   ''' Parses a restore initiation request. BID, RID, JOB, the station-name element and FI are all
   ''' required, and BID and RID must convert to Integer.
   ''' </summary>
   Friend Shared Function GetRemoteRestoreInitiationRequest(ByVal strMsg As String) As rsRemoteRestoreInitiationRequest

      Dim nodMain As Xml.XmlNode = GetTopNode(strMsg)
      Dim rsRet As rsRemoteRestoreInitiationRequest

      rsRet.intBackupRecordID = CInt(nodMain.SelectSingleNode("BID").InnerText)
      rsRet.intRestoreID = CInt(nodMain.SelectSingleNode("RID").InnerText)
      rsRet.strJobName = nodMain.SelectSingleNode("JOB").InnerText
      rsRet.strStationName = nodMain.SelectSingleNode(m_strNOD_START_TIME).InnerText

      Dim nodFiles As Xml.XmlNode = nodMain.SelectSingleNode("FI")
      ' The array is sized from FI's child count. Enumerating nodFiles walks its children in
      ' order, so file order matches the sender's array.
      Dim stcFiles(nodFiles.ChildNodes.Count - 1) As RestoreFileInfo
      Dim I As Integer

      I = 0
      For Each nodFile As Xml.XmlNode In nodFiles
         ' V must be present and must hold integer text. The path is taken from the element text
         ' unchanged.
         stcFiles(I).intVersionID = CInt(nodFile.Attributes.GetNamedItem("V").Value)
         stcFiles(I).strSourcePath = nodFile.InnerText
         I = I + 1
      Next

      rsRet.stcFiles = stcFiles

      Return rsRet

   End Function


   '''*****************************************************************************
   ''' <summary>
   ''' Used to initiate a Single Item Restore
   ''' </summary>
   Friend Shared Function CreateRemoteSingleFileRestoreReply(ByVal blnAccepted As Boolean, ByVal intVersionID As Integer, ByVal strMsg As String) As String
      ' Reports whether the single-file restore was accepted, the version ID it concerns and a
      ' message. This VID element is a version ID and is separate from the registration request's
      ' element of the same name.
      Dim xmlDoc As New Xml.XmlDocument
      Dim collParams As New NodeNameAndValueCollection

      collParams.Add("ACC", CStr(blnAccepted))
      collParams.Add("VID", CStr(intVersionID))
      collParams.Add(m_strNOD_MESSAGE, strMsg)

      Return CreateXML(EventTypes.rsInitiateRestoreOfSingleFileReply, collParams)
   End Function


   ''' <summary>
   ''' All three elements are required. ACC goes through CBool and VID through CInt.
   ''' </summary>
   Friend Shared Function GetRemoteSingleFileRestoreReply(ByVal strMsg As String) As rsRemoteSingleFileRestoreReply

      Dim nodMain As Xml.XmlNode = GetTopNode(strMsg)
      Dim stcRestoreReply As New rsRemoteSingleFileRestoreReply

      stcRestoreReply.blnAccepted = CBool(nodMain.SelectSingleNode("ACC").InnerText)
      stcRestoreReply.intVersionID = CInt(nodMain.SelectSingleNode("VID").InnerText)
      stcRestoreReply.strMsg = nodMain.SelectSingleNode(m_strNOD_MESSAGE).InnerText

      Return stcRestoreReply

   End Function


   ''' <summary>
   ''' Reports acceptance and a message, together with the restore ID that
   ''' GetRemoteRestoreInitiationReply reads back.
   ''' </summary>
   Friend Shared Function CreateRemoteRestoreInitiationReply(ByVal blnAccepted As Boolean, ByVal intRestoreID As Integer, _
                                    ByVal strMsg As String) As String

      Dim xmlDoc As New Xml.XmlDocument
      Dim collParams As New NodeNameAndValueCollection

      collParams.Add("ACC", CStr(blnAccepted))
      collParams.Add("RID", CStr(intRestoreID))
      collParams.Add(m_strNOD_MESSAGE, strMsg)

      Return CreateXML(EventTypes.rsRemoteRestoreInitiationReply, collParams)

   End Function

   ''' <summary>
   ''' All three elements are required. RID must hold integer text.
   ''' </summary>
   Friend Shared Function GetRemoteRestoreInitiationReply(ByVal strMsg As String) As rsRemoteRestoreInitiationReply

      Dim nodMain As Xml.XmlNode = GetTopNode(strMsg)
      Dim stcRestoreReply As New rsRemoteRestoreInitiationReply

      stcRestoreReply.blnAccepted = CBool(nodMain.SelectSingleNode("ACC").InnerText)
      stcRestoreReply.intRestoreID = CInt(nodMain.SelectSingleNode("RID").InnerText)
      stcRestoreReply.strMsg = nodMain.SelectSingleNode(m_strNOD_MESSAGE).InnerText

      Return stcRestoreReply

   End Function

End Class
End Namespace
