' Queries a device's network configuration with ONVIF device-management SOAP requests and keeps
' the parsed answers in fields that read-only properties expose. Each Get method builds an
' envelope that carries a security header from GetSecurityHeader for the stored login ID. It sends
' the envelope through the one shared ClsHttp in the order Connect, SetONVIFHeader, Write, Read,
' then walks the reply from Envelope to Body to the response element by case-insensitive local
' name. Replies are merged into the existing state rather than replacing it, so any element
' missing from a reply leaves its earlier value in place. Errors while reading or parsing are
' swallowed, while errors while connecting or writing reach the caller.
Imports System.Net.Sockets
Imports System.Xml
Imports NorsaLia
Imports NorneTia

Namespace DeviceManagement
    ''' <summary>
    ''' Holds one connection helper, a service address and a login ID, and caches the last-parsed
    ''' result of each network query until another call overwrites it.
    ''' </summary>
    Public Class ClsNetwork
        ''' <summary>
        ''' Shared by every Get method, and each one calls Connect on it again before sending, so
        ''' requests on one instance reuse the same ClsHttp object.
        ''' </summary>
        Private m_Http As ClsHttp
        ''' <summary>
        ''' Address handed to ClsHttp.Connect at the start of every request.
        ''' </summary>
        Private m_SeriveAddress As String
        ''' <summary>
        ''' Filled by GetDNS. Its fields are overwritten in place, never reset, so a value survives
        ''' a later reply that omits it.
        ''' </summary>
        Private m_DNSInformation As DNSInformationStructure
        Private m_HostnameInformation As HostnameInformationStructure
        ''' <summary>
        ''' Filled by GetNetworkDefaultGateway. When a reply carries several addresses of one kind,
        ''' the last one wins.
        ''' </summary>
        Private m_NetworkGateway As NetworkGatewayStructure
        ''' <summary>
        ''' One structure, not a list: GetNetworkInterfaces writes every tokened interface element
        ''' into it, so with several interfaces the result mixes the last one's values with earlier
        ''' leftovers.
        ''' </summary>
        Private m_NetworkInterfaces As NetworkInterfacesStructure
        ''' <summary>
        ''' Keyed by the upper-cased protocol name, so lookups must use upper case, for example
        ''' "HTTP" rather than "http".
        ''' </summary>
        Private m_NetworkProtocols As Dictionary(Of String, NetworkProtocolStructure)
        ''' <summary>
        ''' Passed to GetSecurityHeader when each request is built, so every call is signed with the
        ''' same login.
        ''' </summary>
        Private m_LoginID As Integer

        ''' <summary>
        ''' The property returns a copy of the structure because structures are value types, so
        ''' changes a caller makes to the result do not reach the cached field.
        ''' </summary>
        Public ReadOnly Property DNSInformation As DNSInformationStructure
            Get
                Return m_DNSInformation
            End Get
        End Property
        Public ReadOnly Property HostnameInformation As HostnameInformationStructure
            Get
                Return m_HostnameInformation
            End Get
        End Property
        Public ReadOnly Property NetworkGateway As NetworkGatewayStructure
            Get
                Return m_NetworkGateway
            End Get
        End Property
        ''' <summary>
        ''' Returns a copy, so code that needs the nested Info, Link, IPv4 or IPv6 values should
        ''' read them from one fetched copy rather than calling the property again for each field.
        ''' </summary>
        Public ReadOnly Property NetworkInterfaces As NetworkInterfacesStructure
            Get
                Return m_NetworkInterfaces
            End Get
        End Property

        ''' <summary>
        ''' Unlike the structure properties, this hands out the live dictionary reference, so a
        ''' caller can add or remove entries and change what GetNetworkProtocols later skips as a
        ''' duplicate.
        ''' </summary>
        Public ReadOnly Property NetworkProtocols As Dictionary(Of String, NetworkProtocolStructure)
            Get
                Return m_NetworkProtocols
            End Get
        End Property
        Public ReadOnly Property LoginID As Integer
            Get
                Return m_LoginID
            End Get
        End Property

        ''' <summary>
        ''' Stores the connection details and creates empty result holders. It does no network
        ''' traffic, so the properties show default values until the matching Get method has run.
        ''' </summary>
        Public Sub New(ByVal http As ClsHttp, ByVal seriveAddress As String, ByVal loginID As Integer)
            m_Http = http
            m_SeriveAddress = seriveAddress

            m_LoginID = loginID

            m_DNSInformation = New DNSInformationStructure
            m_HostnameInformation = New HostnameInformationStructure
            m_NetworkGateway = New NetworkGatewayStructure
            m_NetworkInterfaces = New NetworkInterfacesStructure
            ' Must exist before GetNetworkProtocols runs, because that method adds to the
            ' dictionary without ever creating it.
            m_NetworkProtocols = New Dictionary(Of String, NetworkProtocolStructure)
        End Sub

        ''' <summary>
        ''' Asks the device for its DNS settings and merges FromDHCP and the manual DNS Type and
        ''' IPv4Address into m_DNSInformation. It returns nothing, so callers read DNSInformation
        ''' afterwards.
        ''' </summary>
        Public Sub GetDNS()
            Dim strSoap As String

            ' The envelope declares the SOAP 1.2 envelope, device and schema namespaces so the
            ' body can use the tds prefix and the header can use any of them.
            strSoap = "<?xml version=""1.0"" encoding=""utf-8""?>"
            strSoap += "<s:Envelope xmlns:s=""http://www.w3.org/2003/05/soap-envelope"" xmlns:tds=""http://www.onvif.org/ver10/device/wsdl"" xmlns:tt=""http://www.onvif.org/ver10/schema"">"
            ' The security header has to sit between the Envelope start tag and the Body, which is
            ' why it is appended at this point.
            strSoap &= GetSecurityHeader(m_LoginID)
            strSoap += "<s:Body>"
            strSoap += "<tds:GetDNS/>"
            strSoap += "</s:Body>"
            strSoap += "</s:Envelope>"

            Dim strRecv As String
            Dim xmlSoapRes As XmlDocument
            ' Converts the finished envelope to the byte form that ClsHttp.Write takes, using
            ' ClsUtility.StrToBase64Bytes.
            Dim data As Byte() = ClsUtility.StrToBase64Bytes(strSoap)
            ' Connect, SetONVIFHeader and Write run before the Try block, so an exception from any
            ' of them goes back to the caller of GetDNS.
            m_Http.Connect(m_SeriveAddress)
            ' The action value keeps its surrounding double quotes inside the string, and it names
            ' the same operation as the tds element in the body.
            m_Http.SetONVIFHeader("""http://www.onvif.org/ver10/device/wsdl/GetDNS""")
            m_Http.Write(data)
            ' Everything from Read onward sits inside this Try, whose empty Catch discards the
            ' error. Fields already assigned before the failure keep their new values, and the
            ' rest keep their old ones.
            Try
                strRecv = m_Http.Read()

                xmlSoapRes = New XmlDocument
                xmlSoapRes.LoadXml(strRecv)

                ' Each level compares LocalName, which drops the namespace prefix, and upper-cases
                ' both sides. So "s:Envelope", "SOAP-ENV:Envelope" and "envelope" all match, and
                ' elements of any other name are ignored.
                For Each xmlNodeEnvelope As Xml.XmlNode In xmlSoapRes.ChildNodes
                    If UCase(xmlNodeEnvelope.LocalName) = UCase("Envelope") Then
                        For Each xmlNodeBody As Xml.XmlNode In xmlNodeEnvelope.ChildNodes
                            If UCase(xmlNodeBody.LocalName) = UCase("Body") Then
                                For Each xmlNodeGetDNSResponse As Xml.XmlNode In xmlNodeBody.ChildNodes
                                    If UCase(xmlNodeGetDNSResponse.LocalName) = UCase("GetDNSResponse") Then
                                        For Each xmlNodeDNSInformation As Xml.XmlNode In xmlNodeGetDNSResponse.ChildNodes
                                            If UCase(xmlNodeDNSInformation.LocalName) = UCase("DNSInformation") Then
                                                For Each xmlNode As Xml.XmlNode In xmlNodeDNSInformation.ChildNodes
                                                    If UCase(xmlNode.LocalName) = UCase("FromDHCP") Then
                                                        ' Only the text "true" in any letter case gives
                                                        ' True. "1", an empty element or any other text
                                                        ' gives False.
                                                        If UCase(xmlNode.InnerText) = UCase("true") Then
                                                            m_DNSInformation.FromDHCP = True
                                                        Else
                                                            m_DNSInformation.FromDHCP = False
                                                        End If
                                                    ElseIf UCase(xmlNode.LocalName) = UCase("DNSManual") Then
                                                        ' Assigning through m_DNSInformation.DNSManual.Type
                                                        ' changes the stored field in place, which works
                                                        ' because the whole chain is made of fields rather
                                                        ' than properties. If several DNSManual elements
                                                        ' appear, the values read last are the ones kept.
                                                        For Each xmlNodeDNSManual As Xml.XmlNode In xmlNode.ChildNodes
                                                            If UCase(xmlNodeDNSManual.LocalName) = UCase("Type") Then
                                                                m_DNSInformation.DNSManual.Type = xmlNodeDNSManual.InnerText
                                                            ElseIf UCase(xmlNodeDNSManual.LocalName) = UCase("IPv4Address") Then
                                                                m_DNSInformation.DNSManual.IPv4Address = xmlNodeDNSManual.InnerText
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
                    End If
                Next
            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Asks the device for its host name and merges FromDHCP and Name into
        ''' m_HostnameInformation. It follows the same send, read and walk pattern as GetDNS.
        ''' </summary>
        Public Sub GetHostname()
            Dim strSoap As String

            strSoap = "<?xml version=""1.0"" encoding=""utf-8""?>"
            strSoap += "<s:Envelope xmlns:s=""http://www.w3.org/2003/05/soap-envelope"" xmlns:tds=""http://www.onvif.org/ver10/device/wsdl"" xmlns:tt=""http://www.onvif.org/ver10/schema"">"
            strSoap &= GetSecurityHeader(m_LoginID)
            strSoap += "<s:Body>"
            strSoap += "<tds:GetHostname/>"
            strSoap += "</s:Body>"
            strSoap += "</s:Envelope>"

            Dim strRecv As String
            Dim xmlSoapRes As XmlDocument
            ' Converted the same way as in GetDNS, then sent over the shared connection with the
            ' GetHostname action.
            Dim data As Byte() = ClsUtility.StrToBase64Bytes(strSoap)
            m_Http.Connect(m_SeriveAddress)
            m_Http.SetONVIFHeader("""http://www.onvif.org/ver10/device/wsdl/GetHostname""")
            m_Http.Write(data)
            ' Read and parse errors are discarded here, so a failed call looks the same to the
            ' caller as a reply with no HostnameInformation element.
            Try
                strRecv = m_Http.Read()
                xmlSoapRes = New XmlDocument
                xmlSoapRes.LoadXml(strRecv)

                For Each xmlNodeEnvelope As Xml.XmlNode In xmlSoapRes.ChildNodes
                    If UCase(xmlNodeEnvelope.LocalName) = UCase("Envelope") Then
                        For Each xmlNodeBody As Xml.XmlNode In xmlNodeEnvelope.ChildNodes
                            If UCase(xmlNodeBody.LocalName) = UCase("Body") Then
                                For Each xmlNodeGetHostnameResponse As Xml.XmlNode In xmlNodeBody.ChildNodes
                                    If UCase(xmlNodeGetHostnameResponse.LocalName) = UCase("GetHostnameResponse") Then
                                        For Each xmlNodeHostnameInformation As Xml.XmlNode In xmlNodeGetHostnameResponse.ChildNodes
                                            If UCase(xmlNodeHostnameInformation.LocalName) = UCase("HostnameInformation") Then
                                                For Each xmlNode As Xml.XmlNode In xmlNodeHostnameInformation.ChildNodes
                                                    If UCase(xmlNode.LocalName) = UCase("FromDHCP") Then
                                                        ' As in GetDNS, "TRUE" or "True" gives True, and
                                                        ' every other text, including "1", gives False.
                                                        If UCase(xmlNode.InnerText) = UCase("true") Then
                                                            m_HostnameInformation.FromDHCP = True
                                                        Else
                                                            m_HostnameInformation.FromDHCP = False
                                                        End If
                                                    ElseIf UCase(xmlNode.LocalName) = UCase("Name") Then
                                                        ' InnerText joins all text below the Name element,
                                                        ' so a Name with child elements would give their
                                                        ' text run together.
                                                        m_HostnameInformation.Name = xmlNode.InnerText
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
        ''' Asks the device for its default gateway and stores the IPv4Address and IPv6Address
        ''' children of NetworkGateway.
        ''' </summary>
        Public Sub GetNetworkDefaultGateway()

            Dim strSoap As String

            strSoap = "<?xml version=""1.0"" encoding=""utf-8""?>"
            strSoap += "<s:Envelope xmlns:s=""http://www.w3.org/2003/05/soap-envelope"" xmlns:tds=""http://www.onvif.org/ver10/device/wsdl"" xmlns:tt=""http://www.onvif.org/ver10/schema"">"
            strSoap &= GetSecurityHeader(m_LoginID)
            strSoap += "<s:Body>"
            strSoap += "<tds:GetNetworkDefaultGateway/>"
            strSoap += "</s:Body>"
            strSoap += "</s:Envelope>"

            Dim strRecv As String
            Dim xmlSoapRes As XmlDocument
            Dim data As Byte() = ClsUtility.StrToBase64Bytes(strSoap)
            ' Connecting and writing are again outside the Try block, so network errors here are
            ' thrown to the caller.
            m_Http.Connect(m_SeriveAddress)
            m_Http.SetONVIFHeader("""http://www.onvif.org/ver10/device/wsdl/GetNetworkDefaultGateway""")
            m_Http.Write(data)
            Try
                strRecv = m_Http.Read()
                xmlSoapRes = New XmlDocument
                xmlSoapRes.LoadXml(strRecv)

                For Each xmlNodeEnvelope As Xml.XmlNode In xmlSoapRes.ChildNodes
                    If UCase(xmlNodeEnvelope.LocalName) = UCase("Envelope") Then
                        For Each xmlNodeBody As Xml.XmlNode In xmlNodeEnvelope.ChildNodes
                            If UCase(xmlNodeBody.LocalName) = UCase("Body") Then
                                For Each xmlNodeGetNetworkDefaultGatewayResponse As Xml.XmlNode In xmlNodeBody.ChildNodes
                                    If UCase(xmlNodeGetNetworkDefaultGatewayResponse.LocalName) = UCase("GetNetworkDefaultGatewayResponse") Then
                                        For Each xmlNodeNetworkGateway As Xml.XmlNode In xmlNodeGetNetworkDefaultGatewayResponse.ChildNodes
                                            If UCase(xmlNodeNetworkGateway.LocalName) = UCase("NetworkGateway") Then
                                                For Each xmlNodeAddress As Xml.XmlNode In xmlNodeNetworkGateway.ChildNodes
                                                    If UCase(xmlNodeAddress.LocalName) = UCase("IPv4Address") Then
                                                        m_NetworkGateway.IPv4Address = xmlNodeAddress.InnerText
                                                    ElseIf UCase(xmlNodeAddress.LocalName) = UCase("IPv6Address") Then
                                                        m_NetworkGateway.IPv6Address = xmlNodeAddress.InnerText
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
        ''' Asks the device for its network interfaces and copies the token, enabled flag, Info,
        ''' Link, IPv4 and IPv6 data into the single m_NetworkInterfaces structure. It is the
        ''' deepest walk in the class, and nested structures are updated in place through chains of
        ''' fields.
        ''' </summary>
        Public Sub GetNetworkInterfaces()

            Dim strSoap As String

            strSoap = "<?xml version=""1.0"" encoding=""utf-8""?>"
            strSoap += "<s:Envelope xmlns:s=""http://www.w3.org/2003/05/soap-envelope"" xmlns:tds=""http://www.onvif.org/ver10/device/wsdl"" xmlns:tt=""http://www.onvif.org/ver10/schema"">"
            strSoap &= GetSecurityHeader(m_LoginID)
            strSoap += "<s:Body>"
            strSoap += "<tds:GetNetworkInterfaces/>"
            strSoap += "</s:Body>"
            strSoap += "</s:Envelope>"

            Dim strRecv As String
            Dim xmlSoapRes As XmlDocument
            ' The request follows the same build, connect, header and write steps as the other Get
            ' methods, with the GetNetworkInterfaces action.
            Dim data As Byte() = ClsUtility.StrToBase64Bytes(strSoap)
            m_Http.Connect(m_SeriveAddress)
            m_Http.SetONVIFHeader("""http://www.onvif.org/ver10/device/wsdl/GetNetworkInterfaces""")
            m_Http.Write(data)
            ' One Try covers the whole walk, so an exception deep inside, such as from CBool,
            ' stops all later parsing of this reply without reporting it.
            Try
                strRecv = m_Http.Read()
                xmlSoapRes = New XmlDocument
                xmlSoapRes.LoadXml(strRecv)

                For Each xmlNodeEnvelope As Xml.XmlNode In xmlSoapRes.ChildNodes
                    If UCase(xmlNodeEnvelope.LocalName) = UCase("Envelope") Then
                        For Each xmlNodeBody As Xml.XmlNode In xmlNodeEnvelope.ChildNodes
                            If UCase(xmlNodeBody.LocalName) = UCase("Body") Then
                                For Each xmlNodeGetNetworkInterfacesResponse As Xml.XmlNode In xmlNodeBody.ChildNodes
                                    If UCase(xmlNodeGetNetworkInterfacesResponse.LocalName) = UCase("GetNetworkInterfacesResponse") Then
                                        For Each xmlNodeNetworkInterfaces As Xml.XmlNode In xmlNodeGetNetworkInterfacesResponse.ChildNodes
                                            If UCase(xmlNodeNetworkInterfaces.LocalName) = UCase("NetworkInterfaces") Then
                                                ' An interface element without a token attribute is
                                                ' skipped entirely. Its children are not read, and
                                                ' the fields keep what an earlier interface set.
                                                If xmlNodeNetworkInterfaces.Attributes("token") Is Nothing Then Continue For
                                                ' The token is taken before the children, so with
                                                ' several interfaces the stored token and the stored
                                                ' child values come from the same element only if
                                                ' that element carries every child.
                                                m_NetworkInterfaces.Token = xmlNodeNetworkInterfaces.Attributes("token").Value

                                                For Each xmlNode As Xml.XmlNode In xmlNodeNetworkInterfaces.ChildNodes
                                                    If UCase(xmlNode.LocalName) = UCase("Enabled") Then
                                                        If UCase(xmlNode.InnerText) = UCase("true") Then
                                                            m_NetworkInterfaces.Enabled = True
                                                        Else
                                                            m_NetworkInterfaces.Enabled = False
                                                        End If
                                                    ElseIf UCase(xmlNode.LocalName) = UCase("Info") Then
                                                        For Each xmlNodeInfo As Xml.XmlNode In xmlNode.ChildNodes
                                                            If UCase(xmlNodeInfo.LocalName) = UCase("Name") Then
                                                                m_NetworkInterfaces.Info.Name = xmlNodeInfo.InnerText
                                                            ElseIf UCase(xmlNodeInfo.LocalName) = UCase("HwAddress") Then
                                                                m_NetworkInterfaces.Info.HwAddress = xmlNodeInfo.InnerText
                                                            ElseIf UCase(xmlNodeInfo.LocalName) = UCase("MTU") Then
                                                                ' IsNumeric guards CInt against text such as "auto",
                                                                ' which leaves the old MTU unchanged. "1500" gives
                                                                ' 1500, and "1500.5" passes IsNumeric and rounds to
                                                                ' the even value 1500. Text beyond the Integer range
                                                                ' passes the check but throws in CInt, which ends
                                                                ' the parse.
                                                                If IsNumeric(xmlNodeInfo.InnerText) = True Then
                                                                    m_NetworkInterfaces.Info.MTU = CInt(xmlNodeInfo.InnerText)
                                                                End If
                                                            End If
                                                        Next
                                                    ElseIf UCase(xmlNode.LocalName) = UCase("Link") Then
                                                        ' Link holds two children of the same
                                                        ' LinkSettingsStructure shape, and the local name of
                                                        ' each decides whether AdminSettings or OperSettings
                                                        ' receives the values.
                                                        For Each xmlNodeLinkSettings As Xml.XmlNode In xmlNode.ChildNodes
                                                            If UCase(xmlNodeLinkSettings.LocalName) = UCase("AdminSettings") Then
                                                                For Each xmlNodeLink As Xml.XmlNode In xmlNodeLinkSettings.ChildNodes
                                                                    If UCase(xmlNodeLink.LocalName) = UCase("AutoNegotiation") Then
                                                                        If UCase(xmlNodeLink.InnerText) = UCase("true") Then
                                                                            m_NetworkInterfaces.Link.AdminSettings.AutoNegotiation = True
                                                                        Else
                                                                            m_NetworkInterfaces.Link.AdminSettings.AutoNegotiation = False
                                                                        End If
                                                                    ElseIf UCase(xmlNodeLink.LocalName) = UCase("Speed") Then
                                                                        ' Same guard as for MTU: "100" gives 100, and
                                                                        ' anything non-numeric leaves the previous Speed.
                                                                        If IsNumeric(xmlNodeLink.InnerText) = True Then
                                                                            m_NetworkInterfaces.Link.AdminSettings.Speed = CInt(xmlNodeLink.InnerText)
                                                                        End If
                                                                    ElseIf UCase(xmlNodeLink.LocalName) = UCase("Duplex") Then
                                                                        ' Duplex is stored as the raw text, with no check
                                                                        ' against a set of allowed values.
                                                                        m_NetworkInterfaces.Link.AdminSettings.Duplex = xmlNodeLink.InnerText
                                                                    End If
                                                                Next
                                                            ElseIf UCase(xmlNodeLinkSettings.LocalName) = UCase("OperSettings") Then
                                                                For Each xmlNodeLink As Xml.XmlNode In xmlNodeLinkSettings.ChildNodes
                                                                    If UCase(xmlNodeLink.LocalName) = UCase("AutoNegotiation") Then
                                                                        If UCase(xmlNodeLink.InnerText) = UCase("true") Then
                                                                            m_NetworkInterfaces.Link.OperSettings.AutoNegotiation = True
                                                                        Else
                                                                            m_NetworkInterfaces.Link.OperSettings.AutoNegotiation = False
                                                                        End If
                                                                    ElseIf UCase(xmlNodeLink.LocalName) = UCase("Speed") Then
                                                                        If IsNumeric(xmlNodeLink.InnerText) = True Then
                                                                            m_NetworkInterfaces.Link.OperSettings.Speed = CInt(xmlNodeLink.InnerText)
                                                                        End If
                                                                    ElseIf UCase(xmlNodeLink.LocalName) = UCase("Duplex") Then
                                                                        m_NetworkInterfaces.Link.OperSettings.Duplex = xmlNodeLink.InnerText
                                                                    End If
                                                                Next
                                                            End If
                                                        Next
                                                    ElseIf UCase(xmlNode.LocalName) = UCase("IPv4") Then
                                                        ' Parses the IPv4 block: Enabled directly, then
                                                        ' Config, whose Manual and DHCP children fill
                                                        ' separate fields of the same IPv4Structure.
                                                        For Each xmlNodeIPv4 As Xml.XmlNode In xmlNode.ChildNodes
                                                            If UCase(xmlNodeIPv4.LocalName) = UCase("Enabled") Then
                                                                If UCase(xmlNodeIPv4.InnerText) = UCase("true") Then
                                                                    m_NetworkInterfaces.IPv4.Enabled = True
                                                                Else
                                                                    m_NetworkInterfaces.IPv4.Enabled = False
                                                                End If
                                                            ElseIf UCase(xmlNodeIPv4.LocalName) = UCase("Config") Then
                                                                For Each xmlNodeConfig As Xml.XmlNode In xmlNodeIPv4.ChildNodes
                                                                    If UCase(xmlNodeConfig.LocalName) = UCase("Manual") Then
                                                                        ' Address and PrefixLength from every Manual element
                                                                        ' land in one pair of fields, so the last Manual
                                                                        ' address in the reply is the one kept.
                                                                        For Each xmlNodeManual As Xml.XmlNode In xmlNodeConfig.ChildNodes
                                                                            If UCase(xmlNodeManual.LocalName) = UCase("Address") Then
                                                                                m_NetworkInterfaces.IPv4.Address = xmlNodeManual.InnerText
                                                                            ElseIf UCase(xmlNodeManual.LocalName) = UCase("PrefixLength") Then
                                                                                If IsNumeric(xmlNodeManual.InnerText) = True Then
                                                                                    m_NetworkInterfaces.IPv4.PrefixLength = CInt(xmlNodeManual.InnerText)
                                                                                End If
                                                                            End If
                                                                        Next
                                                                    ElseIf UCase(xmlNodeConfig.LocalName) = UCase("DHCP") Then
                                                                        ' The DHCP flag is read from the Config element's
                                                                        ' text and follows the same rule as the other flags:
                                                                        ' only "true" in any case gives True.
                                                                        If UCase(xmlNodeConfig.InnerText) = UCase("true") Then
                                                                            m_NetworkInterfaces.IPv4.DHCP = True
                                                                        Else
                                                                            m_NetworkInterfaces.IPv4.DHCP = False
                                                                        End If
                                                                    End If
                                                                Next
                                                            End If
                                                        Next
                                                    ElseIf UCase(xmlNode.LocalName) = UCase("IPv6") Then
                                                        ' Parses the IPv6 block. LinkLocal values go to
                                                        ' IPv6.Address and PrefixLength, and FromDHCP values
                                                        ' go to the nested FromDHCP structure, so the two
                                                        ' address kinds stay apart.
                                                        For Each xmlNodeIPv6 As Xml.XmlNode In xmlNode.ChildNodes
                                                            If UCase(xmlNodeIPv6.LocalName) = UCase("Enabled") Then
                                                                If UCase(xmlNodeIPv6.InnerText) = UCase("true") Then
                                                                    m_NetworkInterfaces.IPv6.Enabled = True
                                                                Else
                                                                    m_NetworkInterfaces.IPv6.Enabled = False
                                                                End If
                                                            ElseIf UCase(xmlNodeIPv6.LocalName) = UCase("Config") Then
                                                                For Each xmlNodeConfig As Xml.XmlNode In xmlNodeIPv6.ChildNodes
                                                                    If UCase(xmlNodeConfig.LocalName) = UCase("AcceptRouterAdvert") Then
                                                                        ' Unlike the other flags, this uses CBool. "true"
                                                                        ' and "1" both give True, while text that is neither
                                                                        ' a Boolean nor a number throws, which is swallowed
                                                                        ' by the outer Catch and stops the rest of the
                                                                        ' parse.
                                                                        m_NetworkInterfaces.IPv6.AcceptRouterAdvert = CBool(xmlNodeConfig.InnerText)
                                                                    ElseIf UCase(xmlNodeConfig.LocalName) = UCase("DHCP") Then
                                                                        If UCase(xmlNodeConfig.InnerText) = UCase("true") Then
                                                                            m_NetworkInterfaces.IPv6.DHCP = True
                                                                        Else
                                                                            m_NetworkInterfaces.IPv6.DHCP = False
                                                                        End If
                                                                    ElseIf UCase(xmlNodeConfig.LocalName) = UCase("LinkLocal") Then
                                                                        ' Each LinkLocal address overwrites the previous
                                                                        ' one, so only the last address listed remains in
                                                                        ' IPv6.Address.
                                                                        For Each xmlNodeLinkLocal As Xml.XmlNode In xmlNodeConfig.ChildNodes
                                                                            If UCase(xmlNodeLinkLocal.LocalName) = UCase("Address") Then
                                                                                m_NetworkInterfaces.IPv6.Address = xmlNodeLinkLocal.InnerText
                                                                            ElseIf UCase(xmlNodeLinkLocal.LocalName) = UCase("PrefixLength") Then
                                                                                If IsNumeric(xmlNodeLinkLocal.InnerText) = True Then
                                                                                    m_NetworkInterfaces.IPv6.PrefixLength = CInt(xmlNodeLinkLocal.InnerText)
                                                                                End If
                                                                            End If
                                                                        Next
                                                                    ElseIf UCase(xmlNodeConfig.LocalName) = UCase("FromDHCP") Then
                                                                        For Each xmlNodeFromDhcp As Xml.XmlNode In xmlNodeConfig.ChildNodes
                                                                            If UCase(xmlNodeFromDhcp.LocalName) = UCase("Address") Then
                                                                                m_NetworkInterfaces.IPv6.FromDHCP.Address = xmlNodeFromDhcp.InnerText
                                                                            ElseIf UCase(xmlNodeFromDhcp.LocalName) = UCase("PrefixLength") Then
                                                                                ' A prefix of "64" is stored as 64, and non-numeric
                                                                                ' text leaves the earlier FromDHCP.PrefixLength
                                                                                ' unchanged.
                                                                                If IsNumeric(xmlNodeFromDhcp.InnerText) = True Then
                                                                                    m_NetworkInterfaces.IPv6.FromDHCP.PrefixLength = CInt(xmlNodeFromDhcp.InnerText)
                                                                                End If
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
        ''' Asks the device which protocols it serves and adds one NetworkProtocolStructure per
        ''' NetworkProtocols element to m_NetworkProtocols, keyed by the upper-cased name. Entries
        ''' are added but never updated or removed.
        ''' </summary>
        Public Sub GetNetworkProtocols()
            Dim strSoap As String

            strSoap = "<?xml version=""1.0"" encoding=""utf-8""?>"
            strSoap += "<s:Envelope xmlns:s=""http://www.w3.org/2003/05/soap-envelope"" xmlns:tds=""http://www.onvif.org/ver10/device/wsdl"" xmlns:tt=""http://www.onvif.org/ver10/schema"">"
            strSoap &= GetSecurityHeader(m_LoginID)
            strSoap += "<s:Body>"
            strSoap += "<tds:GetNetworkProtocols/>"
            strSoap += "</s:Body>"
            strSoap += "</s:Envelope>"

            Dim strRecv As String
            Dim xmlSoapRes As XmlDocument
            ' Sent with the GetNetworkProtocols action through the same shared connection, with
            ' the same order of steps as the other queries.
            Dim data As Byte() = ClsUtility.StrToBase64Bytes(strSoap)
            m_Http.Connect(m_SeriveAddress)
            m_Http.SetONVIFHeader("""http://www.onvif.org/ver10/device/wsdl/GetNetworkProtocols""")
            m_Http.Write(data)
            Try
                strRecv = m_Http.Read()
                xmlSoapRes = New XmlDocument
                xmlSoapRes.LoadXml(strRecv)

                For Each xmlNodeEnvelope As Xml.XmlNode In xmlSoapRes.ChildNodes
                    If UCase(xmlNodeEnvelope.LocalName) = UCase("Envelope") Then
                        For Each xmlNodeBody As Xml.XmlNode In xmlNodeEnvelope.ChildNodes
                            If UCase(xmlNodeBody.LocalName) = UCase("Body") Then
                                For Each xmlNodeGetNetworkProtocolsResponse As Xml.XmlNode In xmlNodeBody.ChildNodes
                                    If UCase(xmlNodeGetNetworkProtocolsResponse.LocalName) = UCase("GetNetworkProtocolsResponse") Then
                                        For Each xmlNodeNetworkProtocols As Xml.XmlNode In xmlNodeGetNetworkProtocolsResponse.ChildNodes
                                            If UCase(xmlNodeNetworkProtocols.LocalName) = UCase("NetworkProtocols") Then
                                                ' A new structure is made for each protocol element,
                                                ' so values from one protocol cannot carry over into
                                                ' the next, unlike the single shared interface
                                                ' structure.
                                                Dim network_protocol As New NetworkProtocolStructure
                                                For Each xmlNode As Xml.XmlNode In xmlNodeNetworkProtocols.ChildNodes
                                                    If UCase(xmlNode.LocalName) = UCase("Name") Then
                                                        network_protocol.Name = xmlNode.InnerText

                                                    ElseIf UCase(xmlNode.LocalName) = UCase("Enabled") Then
                                                        ' Only "true" in any case enables the entry, and a
                                                        ' missing Enabled child leaves it at the default
                                                        ' False.
                                                        If UCase(xmlNode.InnerText) = UCase("true") Then
                                                            network_protocol.Enabled = True
                                                        Else
                                                            network_protocol.Enabled = False
                                                        End If

                                                    ElseIf UCase(xmlNode.LocalName) = UCase("Port") Then
                                                        ' A non-numeric or missing Port leaves Port at 0 for
                                                        ' this entry, because the structure is new.
                                                        If IsNumeric(xmlNode.InnerText) = True Then
                                                            network_protocol.Port = CInt(xmlNode.InnerText)
                                                        End If

                                                    End If
                                                Next

                                                ' A protocol already in the dictionary is skipped.
                                                ' With "http" and then "HTTP" in one reply, both map
                                                ' to the key "HTTP" and the first entry is kept. A
                                                ' later call with a changed port or enabled state
                                                ' does not replace the stored entry either.
                                                If Not m_NetworkProtocols.ContainsKey(UCase(network_protocol.Name)) Then
                                                    m_NetworkProtocols.Add(UCase(network_protocol.Name), network_protocol)
                                                End If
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
        ''' Mirrors the DNS information part of the reply and is filled by GetDNS. The nested
        ''' DNSManual holds only one server, so several manual servers collapse into the last one.
        ''' </summary>
        Public Structure DNSInformationStructure
            Public FromDHCP As Boolean
            Public DNSManual As DNSManualStructure
        End Structure

        ''' <summary>
        ''' Type and IPv4Address keep the raw reply text, and nothing here checks that the address
        ''' is well formed.
        ''' </summary>
        Public Structure DNSManualStructure
            ''' <summary>
            ''' The brackets let the keyword Type serve as a field name. Callers write .Type as
            ''' usual.
            ''' </summary>
            Public [Type] As String
            Public IPv4Address As String
        End Structure

        ''' <summary>
        ''' Filled by GetHostname. Name stays Nothing until a reply containing a Name element has
        ''' been parsed.
        ''' </summary>
        Public Structure HostnameInformationStructure
            Public FromDHCP As Boolean
            Public Name As String
        End Structure

        ''' <summary>
        ''' One IPv4 configuration: the Manual Address and PrefixLength pair plus the Enabled and
        ''' DHCP flags, each set on its own.
        ''' </summary>
        Public Structure IPv4Structure
            Public Enabled As Boolean
            Public Address As String
            Public PrefixLength As Integer
            Public DHCP As Boolean
        End Structure

        ''' <summary>
        ''' Holds the address taken from the FromDHCP part of the IPv6 configuration, kept apart
        ''' from the link-local address in IPv6Structure.
        ''' </summary>
        Public Structure IPv6FromDHCPStructure
            Public Address As String
            Public PrefixLength As Integer
        End Structure

        ''' <summary>
        ''' Address and PrefixLength here take the link-local values, and FromDHCP holds the
        ''' DHCP-assigned pair.
        ''' </summary>
        Public Structure IPv6Structure
            Public Enabled As Boolean
            Public AcceptRouterAdvert As Boolean
            Public Address As String
            Public PrefixLength As Integer
            Public DHCP As Boolean
            Public FromDHCP As IPv6FromDHCPStructure
        End Structure

        ''' <summary>
        ''' MTU stays 0 until a numeric MTU has been parsed.
        ''' </summary>
        Public Structure InfoStructure
            Public Name As String
            Public HwAddress As String
            Public MTU As Integer
        End Structure

        ''' <summary>
        ''' Used twice within LinkStructure, for the administrative and the operational settings.
        ''' Speed is set only from numeric text, and Duplex is kept as text.
        ''' </summary>
        Public Structure LinkSettingsStructure
            Public AutoNegotiation As Boolean
            Public Speed As Integer
            Public Duplex As String
        End Structure

        ''' <summary>
        ''' The two settings blocks are separate value fields, so writing one never affects the
        ''' other.
        ''' </summary>
        Public Structure LinkStructure
            Public AdminSettings As LinkSettingsStructure
            Public OperSettings As LinkSettingsStructure
        End Structure

        ''' <summary>
        ''' Both gateway addresses are plain text taken from the reply, with no parsing into address
        ''' types.
        ''' </summary>
        Public Structure NetworkGatewayStructure
            Public IPv4Address As String
            Public IPv6Address As String
        End Structure

        ''' <summary>
        ''' Describes one interface, made up of the token attribute, the enabled flag and nested
        ''' Info, Link, IPv4 and IPv6 values. GetNetworkInterfaces updates all of them in place.
        ''' </summary>
        Public Structure NetworkInterfacesStructure
            Public Token As String
            Public Enabled As Boolean
            Public Info As InfoStructure
            Public Link As LinkStructure
            Public IPv4 As IPv4Structure
            Public IPv6 As IPv6Structure
        End Structure

        ''' <summary>
        ''' One dictionary entry per protocol. Name keeps the reply's original case even though the
        ''' dictionary key is upper case.
        ''' </summary>
        Public Structure NetworkProtocolStructure
            Public Name As String
            Public Enabled As Boolean
            Public Port As Integer
        End Structure
    End Class
End Namespace
