Imports System.Xml
Imports NorsaLia
Imports NorneTia

Namespace DeviceManagement
    ''' <summary>
    ''' The services a device offers (GetServices), kept as namespace → XAddr. GetServices needs no
    ''' login, so it carries no security header.
    ''' </summary>
    Public Class ClsServices
        Private m_Http As ClsHttp
        Private m_SeriveAddress As String
        Private m_XAddrs As New Dictionary(Of String, String)

        ''' <summary>
        ''' The address of the service with this namespace (e.g. ONVIF_WSDL_MEDIA), or "" when the
        ''' device did not name it.
        ''' </summary>
        Public ReadOnly Property XAddr(ByVal serviceNamespace As String) As String
            Get
                If m_XAddrs.ContainsKey(serviceNamespace) Then Return m_XAddrs(serviceNamespace)
                Return ""
            End Get
        End Property

        Public Sub New(ByVal http As ClsHttp, ByVal seriveAddress As String)
            m_Http = http
            m_SeriveAddress = seriveAddress
        End Sub

        Public Sub GetServices()
            Dim request As String = XML_HEADER
            request += "<s:Envelope xmlns:s=""http://www.w3.org/2003/05/soap-envelope"" xmlns:tds=""http://www.onvif.org/ver10/device/wsdl"">"
            request += "<s:Body><tds:GetServices><tds:IncludeCapability>false</tds:IncludeCapability></tds:GetServices></s:Body>"
            request += "</s:Envelope>"

            m_Http.Connect(m_SeriveAddress)
            m_Http.SetONVIFHeader("""http://www.onvif.org/ver10/device/wsdl/GetServices""")
            m_Http.Write(ClsUtility.StrToBase64Bytes(request))

            ' As in the other requests, a failed read or parse leaves what was known before.
            Try
                Dim result As New XmlDocument()
                result.LoadXml(m_Http.Read())
                For Each service As XmlNode In result.GetElementsByTagName("Service", "*")
                    Dim ns As String = "", addr As String = ""
                    For Each node As XmlNode In service.ChildNodes
                        If UCase(node.LocalName) = UCase("Namespace") Then
                            ns = Trim(node.InnerText)
                        ElseIf UCase(node.LocalName) = UCase("XAddr") Then
                            addr = Trim(node.InnerText)
                        End If
                    Next
                    If ns <> "" Then m_XAddrs(ns) = addr
                Next
            Catch ex As Exception

            End Try
        End Sub
    End Class
End Namespace
