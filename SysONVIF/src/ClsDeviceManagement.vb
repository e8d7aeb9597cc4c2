' Queries an ONVIF device's device-management service over SOAP and caches the answers for
' read-only access. Construction calls Init at once, which runs these steps in order: fetch the
' service list, fetch the system date and time, copy the device's UTC and local times into the
' authentication entry G_Auths(m_LoginID), fetch device information, then fetch network settings
' through a ClsNetwork that shares the same m_Http, address and login ID. Both request methods
' here build an envelope by string concatenation, send it over the shared m_Http, and walk the
' reply node by node. They match local names case-insensitively, so namespace prefixes do not
' matter. Reply errors are swallowed, and fields that were not yet reached keep their earlier
' values.
Imports NorsaLia
Imports NorneTia
Imports System.Xml

Public Class ClsDeviceManagement
    Private m_Http As ClsHttp
    ''' <summary>
    ''' Endpoint passed to every Connect call in this class and handed to ClsServices and
    ''' ClsNetwork, so all device-management requests of this object go to one address.
    ''' </summary>
    Private m_SeriveAddress As String
    Private m_Services As DeviceManagement.ClsServices
    ''' <summary>
    ''' Filled member by member in GetSystemDateAndTime; a member missing from a reply keeps the
    ''' value it had before the call.
    ''' </summary>
    Private m_SystemDateAndTime As SystemDateAndTimeStructure
    ''' <summary>
    ''' Never assigned as a whole, so its strings stay Nothing until a GetDeviceInformation reply
    ''' supplies them.
    ''' </summary>
    Private m_DeviceInformation As DeviceInformationStructure
    Private m_Network As DeviceManagement.ClsNetwork
    ''' <summary>
    ''' Key into G_Auths, used both to store the device times and to build the security header for
    ''' later requests.
    ''' </summary>
    Private m_LoginID As Integer

    Public ReadOnly Property Services As DeviceManagement.ClsServices
        Get
            Return m_Services
        End Get
    End Property
    ''' <summary>
    ''' The type is a structure, so callers receive a copy; changing that copy does not change the
    ''' cached values.
    ''' </summary>
    Public ReadOnly Property SystemDateAndTime As SystemDateAndTimeStructure
        Get
            Return m_SystemDateAndTime
        End Get
    End Property

    Public ReadOnly Property DeviceInformation As DeviceInformationStructure
        Get
            Return m_DeviceInformation
        End Get
    End Property

    ''' <summary>
    ''' These network properties forward to m_Network, which Init creates only after the earlier
    ''' requests. If Init throws before that point, m_Network is Nothing and reading them raises
    ''' NullReferenceException.
    ''' </summary>
    Public ReadOnly Property DNSInformation As DeviceManagement.ClsNetwork.DNSInformationStructure
        Get
            Return m_Network.DNSInformation
        End Get
    End Property

    Public ReadOnly Property HostnameInformation As DeviceManagement.ClsNetwork.HostnameInformationStructure
        Get
            Return m_Network.HostnameInformation
        End Get
    End Property

    Public ReadOnly Property NetworkGateway As DeviceManagement.ClsNetwork.NetworkGatewayStructure
        Get
            Return m_Network.NetworkGateway
        End Get
    End Property

    Public ReadOnly Property NetworkInterfaces As DeviceManagement.ClsNetwork.NetworkInterfacesStructure
        Get
            Return m_Network.NetworkInterfaces
        End Get
    End Property

    Public ReadOnly Property NetworkProtocols As Dictionary(Of String, DeviceManagement.ClsNetwork.NetworkProtocolStructure)
        Get
            Return m_Network.NetworkProtocols
        End Get
    End Property

    Public ReadOnly Property LoginID As Integer
        Get
            Return m_LoginID
        End Get
    End Property

    ''' <summary>
    ''' Init runs immediately, so constructing the object performs all the network requests.
    ''' Exceptions from Connect or Write inside Init propagate out of the constructor.
    ''' </summary>
    Public Sub New(ByVal http As ClsHttp, ByVal seriveAddress As String, ByVal loginID As Integer)
        m_Http = http
        m_SeriveAddress = seriveAddress
        m_LoginID = loginID
        Call Init()
    End Sub

    ''' <summary>
    ''' Can be called again to refresh. It replaces m_Services, m_SystemDateAndTime and m_Network
    ''' with new objects but does not reset m_DeviceInformation, so stale device fields survive when
    ''' a new reply omits them.
    ''' </summary>
    Public Sub Init()
        ' The entry is read before any request so that the device times can be written into it and
        ' stored back before GetDeviceInformation and ClsNetwork run with the same login ID.
        Dim auth As ClsAuthentication = G_Auths(m_LoginID)

        '발급된 서비스 목록
        m_Services = New DeviceManagement.ClsServices(m_Http, m_SeriveAddress)

        ' A fresh structure means a failed or empty reply leaves UTCDateTime and LocalDateTime at
        ' DateTime.MinValue, and that value is then copied into the authentication entry.
        m_SystemDateAndTime = New SystemDateAndTimeStructure()
        m_Services.GetServices()
        GetSystemDateAndTime()

        'Onvif Version 2.4 이전 펌에서 응답메세지에 Date포맷 다름. 
        auth.OrigUTCDateTime = m_SystemDateAndTime.UTCDateTime
        auth.OrigLocalDateTime = m_SystemDateAndTime.LocalDateTime
        G_Auths(m_LoginID) = auth

        GetDeviceInformation()

        ' Created last and given the same login ID, so its requests run only after the
        ' authentication entry has been updated.
        m_Network = New DeviceManagement.ClsNetwork(m_Http, m_SeriveAddress, m_LoginID)
        m_Network.GetDNS()
        m_Network.GetHostname()
        m_Network.GetNetworkDefaultGateway()
        m_Network.GetNetworkInterfaces()
        m_Network.GetNetworkProtocols()

    End Sub

    ''' <summary>
    ''' No security header is added to this envelope, unlike the one in GetDeviceInformation, so it
    ''' can run before the device times are stored.
    ''' </summary>
    Public Sub GetSystemDateAndTime()

        Dim request As String = "<?xml version=""1.0"" encoding=""utf-8""?>"
        request += "<s:Envelope xmlns:s=""http://www.w3.org/2003/05/soap-envelope"" xmlns:tds=""http://www.onvif.org/ver10/device/wsdl"" xmlns:tt=""http://www.onvif.org/ver10/schema"">"
        request += "<s:Body>"
        request += "<tds:GetSystemDateAndTime />"
        request += "</s:Body>"
        request += "</s:Envelope>"

        ' The conversion, Connect, header and Write all sit outside the Try, so failures while
        ' sending propagate to the caller; only reading and parsing are guarded.
        Dim _data As Byte() = ClsUtility.StrToBase64Bytes(request)
        m_Http.Connect(m_SeriveAddress)
        m_Http.SetONVIFHeader("""http://www.onvif.org/ver10/device/wsdl/GetSystemDateAndTime""")
        m_Http.Write(_data)

        ' Any exception from Read, LoadXml, Integer.Parse or the DateTime constructor is
        ' swallowed. Members assigned before the failure keep their new values, and the remaining
        ' ones keep their old values.
        Try
            Dim sresult As String = m_Http.Read()
            Dim result As XmlDocument = New XmlDocument()
            result.LoadXml(sresult)

            'Envelop
            For Each xnlEnvelop As XmlNode In result.ChildNodes
                ' Comparing UCase of LocalName ignores both prefix and letter case, so an element
                ' written as SOAP-ENV:envelope still matches.
                If UCase(xnlEnvelop.LocalName) = UCase("Envelope") Then
                    'Body
                    For Each xnlBody As XmlNode In xnlEnvelop.ChildNodes
                        If UCase(xnlBody.LocalName) = UCase("Body") Then
                            'GetSystemDateAndTimeResponse
                            For Each xnlGetSystemDateAndTimeResponse As XmlNode In xnlBody.ChildNodes
                                If UCase(xnlGetSystemDateAndTimeResponse.LocalName) = UCase("GetSystemDateAndTimeResponse") Then
                                    'SystemDateAndTime
                                    For Each xnlSystemDateAndTime As XmlNode In xnlGetSystemDateAndTimeResponse.ChildNodes
                                        If UCase(xnlSystemDateAndTime.LocalName) = UCase("SystemDateAndTime") Then
                                            'DateTimeType, DaylightSavings, TimeZone, UTCDateTime, LocalDateTime
                                            For Each xnlDateType As XmlNode In xnlSystemDateAndTime.ChildNodes
                                                If UCase(xnlDateType.LocalName) = UCase("DateTimeType") Then
                                                    m_SystemDateAndTime.DateTimeType = xnlDateType.InnerText
                                                ElseIf (UCase(xnlDateType.LocalName) = UCase("DaylightSavings")) Then
                                                    ' The text is trimmed and compared
                                                    ' case-insensitively: " true " gives True, while "1"
                                                    ' or an empty element gives False.
                                                    If (UCase(Trim(xnlDateType.InnerText)) = "TRUE") Then
                                                        m_SystemDateAndTime.DaylightSavings = True
                                                    Else
                                                        m_SystemDateAndTime.DaylightSavings = False
                                                    End If
                                                ElseIf (UCase(xnlDateType.LocalName) = UCase("TimeZone")) Then
                                                    m_SystemDateAndTime.TimeZone = xnlDateType.InnerText
                                                ElseIf (UCase(xnlDateType.LocalName) = UCase("UTCDateTime")) Then
                                                    ' These defaults fill any missing part. A reply with
                                                    ' only a Time child holding Hour 14, Minute 5 and
                                                    ' Second 30 yields year 1900, month 1, day 1 at
                                                    ' 14:05:30.
                                                    Dim sHour As String = "00"
                                                    Dim sMinute As String = "00"
                                                    Dim sSecond As String = "00"
                                                    Dim sYear As String = "1900"
                                                    Dim sMonth As String = "01"
                                                    Dim sDay As String = "01"

                                                    For Each xnlUTCDateTime As XmlNode In xnlDateType.ChildNodes
                                                        If (UCase(xnlUTCDateTime.LocalName) = UCase("Time")) Then
                                                            For Each xnlTime As XmlNode In xnlUTCDateTime.ChildNodes
                                                                If (UCase(xnlTime.LocalName) = UCase("Hour")) Then
                                                                    sHour = xnlTime.InnerText
                                                                ElseIf UCase(xnlTime.LocalName) = UCase("Minute") Then
                                                                    sMinute = xnlTime.InnerText
                                                                ElseIf UCase(xnlTime.LocalName) = UCase("Second") Then
                                                                    sSecond = xnlTime.InnerText
                                                                End If
                                                            Next
                                                        ElseIf (UCase(xnlUTCDateTime.LocalName) = UCase("Date")) Then
                                                            For Each xnlDate As XmlNode In xnlUTCDateTime.ChildNodes
                                                                If (UCase(xnlDate.LocalName) = UCase("Year")) Then
                                                                    sYear = xnlDate.InnerText
                                                                ElseIf UCase(xnlDate.LocalName) = UCase("Month") Then
                                                                    sMonth = xnlDate.InnerText
                                                                ElseIf UCase(xnlDate.LocalName) = UCase("Day") Then
                                                                    sDay = xnlDate.InnerText
                                                                End If
                                                            Next

                                                        End If
                                                    Next

                                                    ' Integer.Parse throws on empty or non-numeric text,
                                                    ' and the DateTime constructor throws on
                                                    ' out-of-range parts such as Month 13. Either one
                                                    ' ends the whole parse, so later siblings such as
                                                    ' LocalDateTime are not read.
                                                    m_SystemDateAndTime.UTCDateTime = New DateTime(Integer.Parse(sYear), Integer.Parse(sMonth), Integer.Parse(sDay), Integer.Parse(sHour), Integer.Parse(sMinute), Integer.Parse(sSecond))
                                                ElseIf (UCase(xnlDateType.LocalName) = UCase("LocalDateTime")) Then
                                                    Dim sHour As String = "00"
                                                    Dim sMinute As String = "00"
                                                    Dim sSecond As String = "00"
                                                    Dim sYear As String = "1900"
                                                    Dim sMonth As String = "01"
                                                    Dim sDay As String = "01"

                                                    For Each xnlLocalDateTime As XmlNode In xnlDateType.ChildNodes
                                                        If (UCase(xnlLocalDateTime.LocalName) = UCase("Time")) Then
                                                            For Each xnlTime As XmlNode In xnlLocalDateTime.ChildNodes
                                                                If (UCase(xnlTime.LocalName) = UCase("Hour")) Then
                                                                    sHour = xnlTime.InnerText
                                                                ElseIf UCase(xnlTime.LocalName) = UCase("Minute") Then
                                                                    sMinute = xnlTime.InnerText
                                                                ElseIf UCase(xnlTime.LocalName) = UCase("Second") Then
                                                                    sSecond = xnlTime.InnerText
                                                                End If
                                                            Next
                                                        ElseIf (UCase(xnlLocalDateTime.LocalName) = UCase("Date")) Then
                                                            For Each xnlDate As XmlNode In xnlLocalDateTime.ChildNodes
                                                                If (UCase(xnlDate.LocalName) = UCase("Year")) Then
                                                                    sYear = xnlDate.InnerText
                                                                ElseIf UCase(xnlDate.LocalName) = UCase("Month") Then
                                                                    sMonth = xnlDate.InnerText
                                                                ElseIf UCase(xnlDate.LocalName) = UCase("Day") Then
                                                                    sDay = xnlDate.InnerText
                                                                End If
                                                            Next

                                                        End If
                                                    Next

                                                    ' Built by the same rules as UTCDateTime. The value
                                                    ' is stored as the device sent it, with no
                                                    ' adjustment from TimeZone or DaylightSavings.
                                                    m_SystemDateAndTime.LocalDateTime = New DateTime(Integer.Parse(sYear), Integer.Parse(sMonth), Integer.Parse(sDay), Integer.Parse(sHour), Integer.Parse(sMinute), Integer.Parse(sSecond))
                                                End If
                                            Next
                                        End If
                                    Next
                                End If
                            Next
                        End If
                    Next
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' This envelope carries GetSecurityHeader(m_LoginID), built after Init has written the device
    ''' times into that login's entry. Failures while sending propagate, and failures while parsing
    ''' are swallowed, as in GetSystemDateAndTime.
    ''' </summary>
    Public Sub GetDeviceInformation()
        Dim request As String = "<?xml version=""1.0"" encoding=""utf-8""?>"
        request += "<s:Envelope xmlns:s=""http://www.w3.org/2003/05/soap-envelope"" xmlns:tds=""http://www.onvif.org/ver10/device/wsdl"" xmlns:tt=""http://www.onvif.org/ver10/schema"">"
        request += GetSecurityHeader(m_LoginID)
        request += "<s:Body>"
        request += "<tds:GetDeviceInformation/>"
        request += "</s:Body>"
        request += "</s:Envelope>"

        Dim _data As Byte() = ClsUtility.StrToBase64Bytes(request)
        m_Http.Connect(m_SeriveAddress)
        m_Http.SetONVIFHeader("""http://www.onvif.org/ver10/device/wsdl/GetDeviceInformation""")
        m_Http.Write(_data)

        Try
            Dim sresult As String = m_Http.Read()
            Dim result As XmlDocument = New XmlDocument()
            result.LoadXml(sresult)

            'Envelop
            For Each xnlEnvelop As XmlNode In result.ChildNodes
                If UCase(xnlEnvelop.LocalName) = UCase("Envelope") Then
                    'Body
                    For Each xnlBody As XmlNode In xnlEnvelop.ChildNodes
                        If UCase(xnlBody.LocalName) = UCase("Body") Then
                            'GetDeviceInformationResponse
                            For Each xnlDeviceInformationResponse As XmlNode In xnlBody.ChildNodes
                                If UCase(xnlDeviceInformationResponse.LocalName) = UCase("GetDeviceInformationResponse") Then
                                    'Manufacturer, Model, FirmwareVersion, SerialNumber, HardwareId
                                    For Each xmlDeviceInfo As XmlNode In xnlDeviceInformationResponse.ChildNodes
                                        ' A repeated element overwrites the earlier one. An absent
                                        ' element leaves the prior value, which after a refresh
                                        ' may come from an earlier reply.
                                        If (UCase(xmlDeviceInfo.LocalName) = UCase("Manufacturer")) Then
                                            m_DeviceInformation.Manufacturer = xmlDeviceInfo.InnerText
                                        ElseIf (UCase(xmlDeviceInfo.LocalName) = UCase("Model")) Then
                                            m_DeviceInformation.Model = xmlDeviceInfo.InnerText
                                        ElseIf (UCase(xmlDeviceInfo.LocalName) = UCase("FirmwareVersion")) Then
                                            m_DeviceInformation.FirmwareVersion = xmlDeviceInfo.InnerText
                                        ElseIf (UCase(xmlDeviceInfo.LocalName) = UCase("SerialNumber")) Then
                                            m_DeviceInformation.SerialNumber = xmlDeviceInfo.InnerText
                                        ElseIf (UCase(xmlDeviceInfo.LocalName) = UCase("HardwareId")) Then
                                            m_DeviceInformation.HardwareId = xmlDeviceInfo.InnerText
                                        End If
                                    Next
                                End If
                            Next
                        End If
                    Next
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Fields declared with Dim in a structure are public. DateTimeType and TimeZone hold the
    ''' element's InnerText unparsed, so a nested TimeZone child's text is taken as is.
    ''' </summary>
    Public Structure SystemDateAndTimeStructure
        Dim DateTimeType As String
        Dim DaylightSavings As Boolean
        Dim TimeZone As String
        Dim UTCDateTime As DateTime
        Dim LocalDateTime As DateTime
    End Structure
    ''' <summary>
    ''' Holds the five strings copied verbatim from GetDeviceInformationResponse; any of them is
    ''' Nothing when the device never sent it.
    ''' </summary>
    Public Structure DeviceInformationStructure
        Dim Manufacturer As String
        Dim Model As String
        Dim FirmwareVersion As String
        Dim SerialNumber As String
        Dim HardwareId As String
    End Structure

End Class
