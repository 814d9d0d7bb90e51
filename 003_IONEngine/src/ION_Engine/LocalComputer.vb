Imports System.IO
Imports System.Net.NetworkInformation
Imports Microsoft.Win32

Namespace ION_Engine
''' <summary>
''' Information about this station: name, domain, operating system, processor, hardware, display
''' and drives, and the unique ID (a MAC address) it registers with. Mono has no WMI, so the values
''' come from the framework (Environment, DriveInfo, NetworkInterface) and, where the framework has
''' nothing, from /proc and /sys on Linux or the registry on Windows. A value that cannot be found
''' is left empty.
''' </summary>
Public Class LocalComputer

#Region "Structures"
    Public Structure LogicalDriveInfo
        Public strLetter As String
        Public strFileSystem As String
        Public strSerialNumber As String
        Public strSpeed As String
        Public shtDriveType As Short
        Public lngFreeSpace As Long
        Public lngTotalSpace As Long
        Public blnCompressed As Boolean
    End Structure

    Public Structure HardwareInfo
        Public strManufacturer As String
        Public strModel As String
    End Structure

    Public Structure ProcessorInfo
        Public strClockSpeed As String
        Public shtProcessorCount As Short
        Public strManufacturer As String
        Public strDescription As String
        Public strName As String
        Public shtProcessorType As Short
        Public strVersion As String
    End Structure

    Public Structure DisplayAdapterInfo
        Public strDeviceName As String
        Public strDriverVersion As String
        Public strDescription As String
    End Structure
#End Region

    ' Processor type 3 is a central processor in the Win32_Processor numbering.
    Private Const m_shtCENTRAL_PROCESSOR As Short = 3

    Public Sub New()
    End Sub

#Region "Properties"
    Public ReadOnly Property OSFullName() As String
        Get
            Try
                Return My.Computer.Info.OSFullName
            Catch ex As Exception
                Return Environment.OSVersion.VersionString
            End Try
        End Get
    End Property

    Public ReadOnly Property OSPlatform() As String
        Get
            Return Environment.OSVersion.Platform.ToString
        End Get
    End Property

    Public ReadOnly Property OSVersion() As String
        Get
            Return Environment.OSVersion.Version.ToString
        End Get
    End Property
#End Region

#Region "Methods"
    Public Function GetComputerName() As String
        Return Environment.MachineName
    End Function

    ''' <summary>
    ''' The DNS domain of the station, or the user domain (workgroup or machine name) when it has
    ''' none.
    ''' </summary>
    Public Function GetComputerDomain() As String
        Dim strDomain As String = ""
        Try
            strDomain = IPGlobalProperties.GetIPGlobalProperties().DomainName
        Catch ex As Exception
            strDomain = ""
        End Try
        If strDomain Is Nothing OrElse strDomain = "" OrElse strDomain = "(none)" Then strDomain = Environment.UserDomainName
        Return strDomain
    End Function

    ''' <summary>
    ''' The MAC address of the first working network card that is not a loopback, written as
    ''' 00:1A:2B:3C:4D:5E. Empty when the station has none.
    ''' </summary>
    Public Function GetUniqueID() As String
        Dim lstMacs As ArrayList = GetMacAddresses()
        If lstMacs.Count = 0 Then Return ""
        Return lstMacs(0).ToString
    End Function

    ''' <summary>
    ''' True when one of this station's network cards has the given MAC address. Case and the
    ''' separators (':' or '-') are ignored.
    ''' </summary>
    Public Shared Function DoesMacAddressExist(ByVal strMacAddress As String) As Boolean
        If strMacAddress Is Nothing Then Return False
        Dim strWanted As String = NormalizeMac(strMacAddress)
        If strWanted = "" Then Return False
        For Each strMac As String In GetMacAddresses()
            If NormalizeMac(strMac) = strWanted Then Return True
        Next
        Return False
    End Function

    Public Function GetDriveInfo() As LogicalDriveInfo()
        Dim lstDrives As New ArrayList
        For Each objDrive As DriveInfo In DriveInfo.GetDrives()
            Try
                If objDrive.IsReady AndAlso objDrive.TotalSize > 0 Then
                    Dim stcDrive As New LogicalDriveInfo
                    With stcDrive
                        .strLetter = objDrive.Name.TrimEnd("\"c)
                        .strFileSystem = objDrive.DriveFormat
                        .strSerialNumber = ""
                        .strSpeed = ""
                        ' DriveType uses the Win32_LogicalDisk numbers (3 = local disk, 4 = network ...).
                        .shtDriveType = CShort(objDrive.DriveType)
                        .lngFreeSpace = objDrive.AvailableFreeSpace
                        .lngTotalSpace = objDrive.TotalSize
                        .blnCompressed = False
                    End With
                    lstDrives.Add(stcDrive)
                End If
            Catch ex As Exception
                'A drive that cannot be read is left out
            End Try
        Next
        Return CType(lstDrives.ToArray(GetType(LogicalDriveInfo)), LogicalDriveInfo())
    End Function

    Public Function GetHardwareInfo() As HardwareInfo
        Dim stcInfo As New HardwareInfo
        stcInfo.strManufacturer = ReadFirstLine("/sys/class/dmi/id/sys_vendor")
        stcInfo.strModel = ReadFirstLine("/sys/class/dmi/id/product_name")
        If stcInfo.strManufacturer = "" Then stcInfo.strManufacturer = ReadRegistryString("HARDWARE\DESCRIPTION\System\BIOS", "SystemManufacturer")
        If stcInfo.strModel = "" Then stcInfo.strModel = ReadRegistryString("HARDWARE\DESCRIPTION\System\BIOS", "SystemProductName")
        Return stcInfo
    End Function

    ''' <summary>
    ''' The first processor as /proc/cpuinfo (or the registry on Windows) describes it, with the
    ''' count of logical processors.
    ''' </summary>
    Public Function GetProcessorInfo() As ProcessorInfo
        Dim stcInfo As New ProcessorInfo
        stcInfo.shtProcessorCount = CShort(Math.Min(Environment.ProcessorCount, Short.MaxValue))
        stcInfo.shtProcessorType = m_shtCENTRAL_PROCESSOR
        stcInfo.strName = ""
        stcInfo.strManufacturer = ""
        stcInfo.strClockSpeed = ""
        stcInfo.strVersion = ""
        stcInfo.strDescription = ""

        If File.Exists("/proc/cpuinfo") Then
            Dim strFamily As String = "", strModel As String = "", strStepping As String = ""
            For Each strLine As String In File.ReadAllLines("/proc/cpuinfo")
                ' Only the first processor block is read; a blank line ends it.
                If strLine.Trim = "" Then Exit For
                Dim intColon As Integer = strLine.IndexOf(":"c)
                If intColon < 0 Then Continue For
                Dim strKey As String = strLine.Substring(0, intColon).Trim
                Dim strValue As String = strLine.Substring(intColon + 1).Trim
                Select Case strKey
                    Case "model name" : stcInfo.strName = strValue
                    Case "vendor_id" : stcInfo.strManufacturer = strValue
                    Case "cpu MHz" : stcInfo.strClockSpeed = CStr(CInt(Val(strValue)))
                    Case "cpu family" : strFamily = strValue
                    Case "model" : strModel = strValue
                    Case "stepping" : strStepping = strValue
                End Select
            Next
            stcInfo.strVersion = "Model " & strModel & ", Stepping " & strStepping
            stcInfo.strDescription = "Family " & strFamily & " Model " & strModel & " Stepping " & strStepping
        Else
            Const strKEY As String = "HARDWARE\DESCRIPTION\System\CentralProcessor\0"
            stcInfo.strName = ReadRegistryString(strKEY, "ProcessorNameString")
            stcInfo.strManufacturer = ReadRegistryString(strKEY, "VendorIdentifier")
            stcInfo.strClockSpeed = ReadRegistryString(strKEY, "~MHz")
            stcInfo.strDescription = ReadRegistryString(strKEY, "Identifier")
        End If
        Return stcInfo
    End Function

    ''' <summary>
    ''' The first graphics card the kernel lists under /sys/class/drm: its driver as device name
    ''' and its PCI ID as description. Empty values when there is none.
    ''' </summary>
    Public Function GetDisplayAdapterInfo() As DisplayAdapterInfo
        Dim stcInfo As New DisplayAdapterInfo
        stcInfo.strDeviceName = ""
        stcInfo.strDriverVersion = ""
        stcInfo.strDescription = ""
        Try
            If Directory.Exists("/sys/class/drm") Then
                For Each strCard As String In Directory.GetDirectories("/sys/class/drm", "card*")
                    Dim strUevent As String = Path.Combine(strCard, "device/uevent")
                    If File.Exists(strUevent) Then
                        For Each strLine As String In File.ReadAllLines(strUevent)
                            If strLine.StartsWith("DRIVER=") Then stcInfo.strDeviceName = strLine.Substring(7)
                            If strLine.StartsWith("PCI_ID=") Then stcInfo.strDescription = strLine.Substring(7)
                        Next
                        stcInfo.strDriverVersion = ReadFirstLine(Path.Combine(strCard, "device/driver/module/version"))
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            'Left empty
        End Try
        Return stcInfo
    End Function

    ''' <summary>
    ''' The horizontal dots per inch of the screen (96 when nothing better is known).
    ''' </summary>
    Public Shared Function GetDPISetting() As Integer
        Try
            Using bmp As New Bitmap(1, 1)
                Using g As Graphics = Graphics.FromImage(bmp)
                    Return CInt(g.DpiX)
                End Using
            End Using
        Catch ex As Exception
            Return 96
        End Try
    End Function

    ''' <summary>
    ''' The station's current offset from UTC in minutes (for example 60 for UTC+1).
    ''' </summary>
    Public Shared Function GetTimeZoneOffset() As Integer
        Return CInt(TimeZone.CurrentTimeZone.GetUtcOffset(Date.Now).TotalMinutes)
    End Function
#End Region

#Region "Helpers"
    Private Shared Function GetMacAddresses() As ArrayList
        Dim lstMacs As New ArrayList
        Try
            For Each nic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                If nic.NetworkInterfaceType = NetworkInterfaceType.Loopback Then Continue For
                Dim bytMac As Byte() = nic.GetPhysicalAddress().GetAddressBytes()
                If bytMac.Length = 0 Then Continue For
                Dim blnAllZero As Boolean = True
                For Each b As Byte In bytMac
                    If b <> 0 Then blnAllZero = False
                Next
                If blnAllZero Then Continue For
                Dim strParts(bytMac.Length - 1) As String
                For i As Integer = 0 To bytMac.Length - 1
                    strParts(i) = bytMac(i).ToString("X2")
                Next
                ' Working cards come first.
                If nic.OperationalStatus = OperationalStatus.Up Then
                    lstMacs.Insert(0, String.Join(":", strParts))
                Else
                    lstMacs.Add(String.Join(":", strParts))
                End If
            Next
        Catch ex As Exception
            'No network information available
        End Try
        Return lstMacs
    End Function

    Private Shared Function NormalizeMac(ByVal strMac As String) As String
        Return strMac.Replace(":", "").Replace("-", "").Trim.ToUpperInvariant
    End Function

    Private Shared Function ReadFirstLine(ByVal strPath As String) As String
        Try
            If File.Exists(strPath) Then
                Dim strLines As String() = File.ReadAllLines(strPath)
                If strLines.Length > 0 Then Return strLines(0).Trim
            End If
        Catch ex As Exception
            'Unreadable
        End Try
        Return ""
    End Function

    Private Shared Function ReadRegistryString(ByVal strKey As String, ByVal strValue As String) As String
        Try
            Using k As RegistryKey = Registry.LocalMachine.OpenSubKey(strKey, False)
                If k IsNot Nothing Then
                    Dim objValue As Object = k.GetValue(strValue, "")
                    If objValue IsNot Nothing Then Return objValue.ToString.Trim
                End If
            End Using
        Catch ex As Exception
            'Unreadable
        End Try
        Return ""
    End Function
#End Region

End Class
End Namespace
