' Stand-in for a network camera's web side, which cannot be had here: its ONVIF device and media
' services (SOAP 1.2 over HTTP, WS-Security UsernameToken digest) and its HTTP CGI overlay pages
' (cgi-bin/param.cgi and devInfo.cgi, Basic authentication), as SysONVIF and SysCGI call
' them. It listens on a loopback address only, answers from the device file (device.xml) and the
' clock of this machine, and keeps OSD and CGI parameter changes while it runs.
Imports System.IO
Imports System.Net
Imports System.Security.Cryptography
Imports System.Text
Imports System.Threading
Imports System.Xml.Linq
Imports <xmlns:env="http://www.w3.org/2003/05/soap-envelope">
Imports <xmlns:tds="http://www.onvif.org/ver10/device/wsdl">
Imports <xmlns:trt="http://www.onvif.org/ver10/media/wsdl">
Imports <xmlns:tt="http://www.onvif.org/ver10/schema">
Imports <xmlns:wsse="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd">
Imports <xmlns:wsu="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-utility-1.0.xsd">

''' <summary>
''' Serves ONVIF SOAP requests on the device and media paths, and CGI parameter pages under
''' /cgi-bin/, from one background thread that handles one request at a time. The constructor loads
''' the device file, copies its OSD elements and its CGI key=value lines into lists that only the
''' handlers change afterwards, and then starts listening. Dispose stops the listener. Replies are
''' built from the device file's elements and attributes, with some fields fixed in code.
''' </summary>
Public Class ClsCameraServer
    Implements IDisposable

    Private Const DEVICE_PATH As String = "/onvif/device_service"
    Private Const MEDIA_PATH As String = "/onvif/media_service"
    ' Operations a device answers before login (ONVIF access class PRE_AUTH).
    Private Shared ReadOnly PRE_AUTH As String() = {"tds:GetServices", "tds:GetSystemDateAndTime"}

    Private ReadOnly m_Listener As New HttpListener()
    Private ReadOnly m_Host As String
    Private ReadOnly m_User As String
    Private ReadOnly m_Password As String
    Private ReadOnly m_Device As XElement
    Private ReadOnly m_OSDs As New List(Of XElement)
    Private ReadOnly m_CGIKeys As New List(Of String)
    Private ReadOnly m_CGI As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private m_NextOSD As Integer = 1

    ''' <summary>"address:port" as the clients take it (ClsONVIF and ClsCGI's ip).</summary>
    Public ReadOnly Property Host As String
        Get
            Return m_Host
        End Get
    End Property

    ''' <summary>
    ''' Loads the device file (device.xml beside this assembly when none is given) and starts
    ''' listening on http://address:port/.
    ''' </summary>
    Public Sub New(ByVal address As String, ByVal port As Integer, ByVal user As String, ByVal password As String, Optional ByVal deviceFile As String = Nothing)
        If Not IPAddress.IsLoopback(IPAddress.Parse(address)) Then Throw New ArgumentException("The camera stand-in listens on loopback addresses only.", NameOf(address))
        If deviceFile Is Nothing Then deviceFile = Path.Combine(Path.GetDirectoryName(New Uri(GetType(ClsCameraServer).Assembly.CodeBase).LocalPath), "device.xml")
        m_Host = address & ":" & port
        m_User = user
        m_Password = password
        m_Device = XElement.Load(deviceFile)
        For Each osd As XElement In m_Device.<OSD>
            m_OSDs.Add(New XElement(osd))
        Next
        For Each line As String In m_Device.<CGI>.Value.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim i As Integer = line.IndexOf("="c)
            If i > 0 Then SetCGI(line.Substring(0, i).Trim(), line.Substring(i + 1))
        Next

        m_Listener.Prefixes.Add("http://" & m_Host & "/")
        m_Listener.Start()
        Dim worker As New Thread(AddressOf Listen) With {.IsBackground = True}
        worker.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If m_Listener.IsListening Then m_Listener.Stop()
        m_Listener.Close()
    End Sub

    ' One request at a time, so the state needs no locks.
    Private Sub Listen()
        Do While m_Listener.IsListening
            Dim context As HttpListenerContext
            Try
                context = m_Listener.GetContext()
            Catch ex As Exception
                Exit Do
            End Try
            Try
                Dim path As String = context.Request.Url.AbsolutePath
                If path.StartsWith("/cgi-bin/", StringComparison.OrdinalIgnoreCase) Then
                    HandleCGI(context)
                ElseIf context.Request.HttpMethod = "POST" AndAlso (path = DEVICE_PATH OrElse path = MEDIA_PATH) Then
                    HandleSOAP(context)
                Else
                    Reply(context.Response, 404, "text/plain", "Not found")
                End If
            Catch ex As Exception
                Try
                    Reply(context.Response, 500, "text/plain", ex.Message)
                Catch
                End Try
            Finally
                context.Response.Close()
            End Try
        Loop
    End Sub

    Private Shared Sub Reply(ByVal response As HttpListenerResponse, ByVal status As Integer, ByVal contentType As String, ByVal text As String)
        Dim data As Byte() = Encoding.UTF8.GetBytes(text)
        response.StatusCode = status
        response.ContentType = contentType
        response.ContentLength64 = data.Length
        response.OutputStream.Write(data, 0, data.Length)
    End Sub

    '======================================================================================
    ' ONVIF (SOAP 1.2)
    '======================================================================================
    Private Class SoapFault
        Inherits Exception
        Public ReadOnly Code As String
        Public ReadOnly Subcode As String
        Public Sub New(ByVal code As String, ByVal subcode As String, ByVal reason As String)
            MyBase.New(reason)
            Me.Code = code
            Me.Subcode = subcode
        End Sub
    End Class

    Private Sub HandleSOAP(ByVal context As HttpListenerContext)
        Dim answer As XElement
        Dim status As Integer = 200
        Try
            Dim envelope As XElement
            Try
                Using reader As New StreamReader(context.Request.InputStream, Encoding.UTF8)
                    envelope = XElement.Parse(reader.ReadToEnd())
                End Using
            Catch ex As Exception
                Throw New SoapFault("env:Sender", "ter:WellFormed", "The request is not well-formed XML.")
            End Try
            Dim request As XElement = envelope.<env:Body>.Elements().FirstOrDefault()
            If request Is Nothing Then Throw New SoapFault("env:Sender", "ter:InvalidArgs", "The request has no body element.")

            ' Each service answers its own namespace at its own address; the SOAP action, when
            ' given, must name the body's operation.
            Dim service As XNamespace = If(context.Request.Url.AbsolutePath = DEVICE_PATH, GetXmlNamespace(tds), GetXmlNamespace(trt))
            Dim action As String = SOAPAction(context.Request.ContentType)
            If request.Name.Namespace <> service OrElse (action <> "" AndAlso action <> service.NamespaceName & "/" & request.Name.LocalName) Then
                Throw New SoapFault("env:Sender", "ter:ActionNotSupported", "This service does not support " & request.Name.ToString() & " with action " & action & ".")
            End If
            Dim operation As String = If(service = GetXmlNamespace(tds), "tds:", "trt:") & request.Name.LocalName
            If Not PRE_AUTH.Contains(operation) AndAlso Not Authorized(envelope) Then
                Throw New SoapFault("env:Sender", "ter:NotAuthorized", "Sender not authorized.")
            End If

            ' Only these fourteen operations are answered; any other device or media operation
            ' gets an env:Receiver ActionNotSupported fault in this stub, where a camera answers
            ' every operation it implements.
            Select Case operation
                Case "tds:GetServices" : answer = GetServices()
                Case "tds:GetSystemDateAndTime" : answer = GetSystemDateAndTime()
                Case "tds:GetDeviceInformation" : answer = GetDeviceInformation()
                Case "tds:GetDNS" : answer = GetDNS()
                Case "tds:GetHostname" : answer = GetHostname()
                Case "tds:GetNetworkDefaultGateway" : answer = GetNetworkDefaultGateway()
                Case "tds:GetNetworkInterfaces" : answer = GetNetworkInterfaces()
                Case "tds:GetNetworkProtocols" : answer = GetNetworkProtocols()
                Case "trt:GetProfiles" : answer = GetProfiles()
                Case "trt:GetOSDs" : answer = GetOSDs(request)
                Case "trt:GetOSDOptions" : answer = GetOSDOptions(request)
                Case "trt:SetOSD" : answer = SetOSD(request)
                Case "trt:CreateOSD" : answer = CreateOSD(request)
                Case "trt:DeleteOSD" : answer = DeleteOSD(request)
                Case Else
                    Throw New SoapFault("env:Receiver", "ter:ActionNotSupported", "The operation " & operation & " is not supported.")
            End Select
        Catch fault As SoapFault
            status = If(fault.Code = "env:Sender", 400, 500)
            answer = <env:Fault>
                         <env:Code><env:Value><%= fault.Code %></env:Value><env:Subcode><env:Value><%= fault.Subcode %></env:Value></env:Subcode></env:Code>
                         <env:Reason><env:Text xml:lang="en"><%= fault.Message %></env:Text></env:Reason>
                     </env:Fault>
        End Try

        Dim response As XElement = <env:Envelope xmlns:ter="http://www.onvif.org/ver10/error"><env:Body><%= answer %></env:Body></env:Envelope>
        Reply(context.Response, status, "application/soap+xml; charset=utf-8", "<?xml version=""1.0"" encoding=""UTF-8""?>" & response.ToString(SaveOptions.DisableFormatting))
    End Sub

    Private Shared Function SOAPAction(ByVal contentType As String) As String
        For Each part As String In If(contentType, "").Split(";"c)
            If part.Trim().StartsWith("action=", StringComparison.OrdinalIgnoreCase) Then Return part.Trim().Substring(7).Trim(""""c)
        Next
        Return ""
    End Function

    ''' <summary>
    ''' WS-Security UsernameToken with PasswordDigest = Base64(SHA-1(nonce + created + password)).
    ''' </summary>
    Private Function Authorized(ByVal envelope As XElement) As Boolean
        Dim token As XElement = envelope.<env:Header>.<wsse:Security>.<wsse:UsernameToken>.FirstOrDefault()
        If token Is Nothing OrElse token.<wsse:Username>.Value <> m_User Then Return False
        Dim password As XElement = token.<wsse:Password>.FirstOrDefault()
        If password Is Nothing OrElse Not If(password.@Type, "").EndsWith("#PasswordDigest") Then Return False
        Try
            Dim data As Byte() = Convert.FromBase64String(token.<wsse:Nonce>.Value).
                Concat(Encoding.UTF8.GetBytes(token.<wsu:Created>.Value)).
                Concat(Encoding.UTF8.GetBytes(m_Password)).ToArray()
            Using sha As SHA1 = SHA1.Create()
                Return Convert.ToBase64String(sha.ComputeHash(data)) = password.Value.Trim()
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Function GetServices() As XElement
        Return <tds:GetServicesResponse>
                   <%= Service(GetXmlNamespace(tds).NamespaceName, DEVICE_PATH) %>
                   <%= Service(GetXmlNamespace(trt).NamespaceName, MEDIA_PATH) %>
               </tds:GetServicesResponse>
    End Function

    Private Function Service(ByVal ns As String, ByVal path As String) As XElement
        ' Every service is reported as version 2.60 at the host and port this stub listens on,
        ' whatever the device file holds, where a camera reports its own service versions and
        ' addresses.
        Return <tds:Service>
                   <tds:Namespace><%= ns %></tds:Namespace>
                   <tds:XAddr><%= "http://" & m_Host & path %></tds:XAddr>
                   <tds:Version><tt:Major>2</tt:Major><tt:Minor>60</tt:Minor></tds:Version>
               </tds:Service>
    End Function

    Private Function GetSystemDateAndTime() As XElement
        Dim clock As XElement = m_Device.<Clock>.First()
        ' LocalDateTime comes from this machine's time zone, not from the TZ string read from the
        ' device file, where a camera derives its local time from its own time zone setting.
        Dim utc As DateTime = DateTime.UtcNow
        Return <tds:GetSystemDateAndTimeResponse>
                   <tds:SystemDateAndTime>
                       <tt:DateTimeType><%= clock.@DateTimeType %></tt:DateTimeType>
                       <tt:DaylightSavings><%= clock.@DaylightSavings %></tt:DaylightSavings>
                       <tt:TimeZone><tt:TZ><%= clock.@TimeZone %></tt:TZ></tt:TimeZone>
                       <tt:UTCDateTime><%= DateTimeXml(utc) %></tt:UTCDateTime>
                       <tt:LocalDateTime><%= DateTimeXml(utc.ToLocalTime()) %></tt:LocalDateTime>
                   </tds:SystemDateAndTime>
               </tds:GetSystemDateAndTimeResponse>
    End Function

    Private Shared Function DateTimeXml(ByVal value As DateTime) As XElement()
        Return {<tt:Time><tt:Hour><%= value.Hour %></tt:Hour><tt:Minute><%= value.Minute %></tt:Minute><tt:Second><%= value.Second %></tt:Second></tt:Time>,
                <tt:Date><tt:Year><%= value.Year %></tt:Year><tt:Month><%= value.Month %></tt:Month><tt:Day><%= value.Day %></tt:Day></tt:Date>}
    End Function

    Private Function GetDeviceInformation() As XElement
        Dim info As XElement = m_Device.<Information>.First()
        Return <tds:GetDeviceInformationResponse>
                   <tds:Manufacturer><%= info.@Manufacturer %></tds:Manufacturer>
                   <tds:Model><%= info.@Model %></tds:Model>
                   <tds:FirmwareVersion><%= info.@FirmwareVersion %></tds:FirmwareVersion>
                   <tds:SerialNumber><%= info.@SerialNumber %></tds:SerialNumber>
                   <tds:HardwareId><%= info.@HardwareId %></tds:HardwareId>
               </tds:GetDeviceInformationResponse>
    End Function

    Private Function GetDNS() As XElement
        Dim dns As XElement = m_Device.<DNS>.First()
        Return <tds:GetDNSResponse>
                   <tds:DNSInformation>
                       <tt:FromDHCP><%= dns.@FromDHCP %></tt:FromDHCP>
                       <%= From server In dns.<IPv4Address> Select <tt:DNSManual><tt:Type>IPv4</tt:Type><tt:IPv4Address><%= server.Value %></tt:IPv4Address></tt:DNSManual> %>
                   </tds:DNSInformation>
               </tds:GetDNSResponse>
    End Function

    Private Function GetHostname() As XElement
        Dim host As XElement = m_Device.<Hostname>.First()
        Return <tds:GetHostnameResponse>
                   <tds:HostnameInformation><tt:FromDHCP><%= host.@FromDHCP %></tt:FromDHCP><tt:Name><%= host.@Name %></tt:Name></tds:HostnameInformation>
               </tds:GetHostnameResponse>
    End Function

    Private Function GetNetworkDefaultGateway() As XElement
        Return <tds:GetNetworkDefaultGatewayResponse>
                   <tds:NetworkGateway><tt:IPv4Address><%= m_Device.<Gateway>.@IPv4Address %></tt:IPv4Address></tds:NetworkGateway>
               </tds:GetNetworkDefaultGatewayResponse>
    End Function

    Private Function GetNetworkInterfaces() As XElement
        ' Both Enabled flags are always true, InterfaceType is always 6, and OperSettings repeat
        ' the AdminSettings attributes in this stub, where a camera reports its interface's actual
        ' state and negotiated link.
        Return <tds:GetNetworkInterfacesResponse>
                   <%= From nic In m_Device.<Interface> Select
                       <tds:NetworkInterfaces token=<%= nic.@Token %>>
                           <tt:Enabled>true</tt:Enabled>
                           <tt:Info><tt:Name><%= nic.@Name %></tt:Name><tt:HwAddress><%= nic.@HwAddress %></tt:HwAddress><tt:MTU><%= nic.@MTU %></tt:MTU></tt:Info>
                           <tt:Link>
                               <tt:AdminSettings><tt:AutoNegotiation><%= nic.@AutoNegotiation %></tt:AutoNegotiation><tt:Speed><%= nic.@Speed %></tt:Speed><tt:Duplex><%= nic.@Duplex %></tt:Duplex></tt:AdminSettings>
                               <tt:OperSettings><tt:AutoNegotiation><%= nic.@AutoNegotiation %></tt:AutoNegotiation><tt:Speed><%= nic.@Speed %></tt:Speed><tt:Duplex><%= nic.@Duplex %></tt:Duplex></tt:OperSettings>
                               <tt:InterfaceType>6</tt:InterfaceType>
                           </tt:Link>
                           <tt:IPv4>
                               <tt:Enabled>true</tt:Enabled>
                               <tt:Config>
                                   <tt:Manual><tt:Address><%= nic.@IPv4Address %></tt:Address><tt:PrefixLength><%= nic.@PrefixLength %></tt:PrefixLength></tt:Manual>
                                   <tt:DHCP><%= nic.@DHCP %></tt:DHCP>
                               </tt:Config>
                           </tt:IPv4>
                       </tds:NetworkInterfaces> %>
               </tds:GetNetworkInterfacesResponse>
    End Function

    Private Function GetNetworkProtocols() As XElement
        Return <tds:GetNetworkProtocolsResponse>
                   <%= From protocol In m_Device.<Protocol> Select
                       <tds:NetworkProtocols><tt:Name><%= protocol.@Name %></tt:Name><tt:Enabled><%= protocol.@Enabled %></tt:Enabled><tt:Port><%= protocol.@Port %></tt:Port></tds:NetworkProtocols> %>
               </tds:GetNetworkProtocolsResponse>
    End Function

    Private Function GetProfiles() As XElement
        Dim source As XElement = m_Device.<VideoSource>.First()
        Dim profiles As List(Of XElement) = m_Device.<Profile>.ToList()
        Return <trt:GetProfilesResponse>
                   <%= From profile In profiles Select
                       <trt:Profiles token=<%= profile.@Token %> fixed="true">
                           <tt:Name><%= profile.@Name %></tt:Name>
                           <tt:VideoSourceConfiguration token=<%= source.@ConfigurationToken %>>
                               <tt:Name><%= source.@ConfigurationToken %></tt:Name>
                               <tt:UseCount><%= profiles.Count %></tt:UseCount>
                               <tt:SourceToken><%= source.@Token %></tt:SourceToken>
                               <tt:Bounds x="0" y="0" width=<%= source.@Width %> height=<%= source.@Height %>/>
                           </tt:VideoSourceConfiguration>
                       </trt:Profiles> %>
               </trt:GetProfilesResponse>
    End Function

    ''' <summary>The video source configuration token must be this camera's one.</summary>
    Private Sub CheckConfiguration(ByVal token As String)
        If token <> m_Device.<VideoSource>.@ConfigurationToken Then Throw New SoapFault("env:Sender", "ter:NoConfig", "No video source configuration " & token & ".")
    End Sub

    Private Function FindOSD(ByVal token As String) As Integer
        Dim index As Integer = m_OSDs.FindIndex(Function(osd) osd.@token = token)
        If index < 0 Then Throw New SoapFault("env:Sender", "ter:NoConfig", "No OSD " & token & ".")
        Return index
    End Function

    Private Function GetOSDs(ByVal request As XElement) As XElement
        Dim token As String = request.<trt:ConfigurationToken>.Value
        If token IsNot Nothing Then CheckConfiguration(token)
        Return <trt:GetOSDsResponse>
                   <%= From osd In m_OSDs Select <trt:OSDs token=<%= osd.@token %>><%= osd.Elements() %></trt:OSDs> %>
               </trt:GetOSDsResponse>
    End Function

    Private Function GetOSDOptions(ByVal request As XElement) As XElement
        CheckConfiguration(request.<trt:ConfigurationToken>.Value)
        Dim options As XElement = m_Device.<OSDOptions>.First()
        Return <trt:GetOSDOptionsResponse>
                   <trt:OSDOptions>
                       <tt:MaximumNumberOfOSDs Total=<%= options.@Total %> PlainText=<%= options.@PlainText %> Date=<%= options.@Date %> Time=<%= options.@Time %> DateAndTime=<%= options.@DateAndTime %>/>
                       <tt:Type>Text</tt:Type>
                       <tt:PositionOption>Custom</tt:PositionOption>
                       <tt:TextOption>
                           <tt:Type>Plain</tt:Type><tt:Type>Date</tt:Type><tt:Type>Time</tt:Type><tt:Type>DateAndTime</tt:Type>
                           <%= From format In options.<DateFormat> Select <tt:DateFormat><%= format.Value %></tt:DateFormat> %>
                           <%= From format In options.<TimeFormat> Select <tt:TimeFormat><%= format.Value %></tt:TimeFormat> %>
                       </tt:TextOption>
                   </trt:OSDOptions>
               </trt:GetOSDOptionsResponse>
    End Function

    ''' <summary>The request's trt:OSD, checked for this camera's video source.</summary>
    Private Function RequestOSD(ByVal request As XElement) As XElement
        Dim osd As XElement = request.<trt:OSD>.FirstOrDefault()
        If osd Is Nothing Then Throw New SoapFault("env:Sender", "ter:InvalidArgVal", "The request holds no OSD.")
        CheckConfiguration(osd.<tt:VideoSourceConfigurationToken>.Value)
        Return osd
    End Function

    Private Function SetOSD(ByVal request As XElement) As XElement
        Dim osd As XElement = RequestOSD(request)
        m_OSDs(FindOSD(osd.@token)) = <OSD token=<%= osd.@token %>><%= osd.Elements() %></OSD>
        Return <trt:SetOSDResponse/>
    End Function

    ''' <summary>Keeps the token asked for when it is free, else gives a new one.</summary>
    Private Function CreateOSD(ByVal request As XElement) As XElement
        Dim osd As XElement = RequestOSD(request)
        If m_OSDs.Count >= CInt(m_Device.<OSDOptions>.@Total) Then Throw New SoapFault("env:Receiver", "ter:MaxOSDs", "The maximum number of OSDs is reached.")
        Dim token As String = osd.@token
        Do While String.IsNullOrEmpty(token) OrElse m_OSDs.Any(Function(o) o.@token = token)
            token = "OSD_" & m_NextOSD
            m_NextOSD += 1
        Loop
        m_OSDs.Add(<OSD token=<%= token %>><%= osd.Elements() %></OSD>)
        Return <trt:CreateOSDResponse><trt:OSDToken><%= token %></trt:OSDToken></trt:CreateOSDResponse>
    End Function

    Private Function DeleteOSD(ByVal request As XElement) As XElement
        m_OSDs.RemoveAt(FindOSD(request.<trt:OSDToken>.Value))
        Return <trt:DeleteOSDResponse/>
    End Function

    '======================================================================================
    ' CGI: action=list prints root.GROUP.* as key=value lines; action=update sets GROUP.key=value
    ' parameters (from the query and then the body).
    '======================================================================================
    Private Sub HandleCGI(ByVal context As HttpListenerContext)
        If Not BasicAuthorized(context.Request.Headers("Authorization")) Then
            context.Response.AddHeader("WWW-Authenticate", "Basic realm=""camera""")
            Reply(context.Response, 401, "text/plain", "Unauthorized")
            Return
        End If

        Dim query As Dictionary(Of String, String) = ParseParams(context.Request.Url.Query.TrimStart("?"c))
        Dim group As String = If(query.ContainsKey("group"), query("group"), "")
        Dim prefix As String = "root." & group & "."
        Dim keys As List(Of String) = m_CGIKeys.Where(Function(k) k.StartsWith(prefix, StringComparison.OrdinalIgnoreCase)).ToList()
        If group = "" OrElse keys.Count = 0 Then
            Reply(context.Response, 400, "text/plain", "Error: unknown group " & group)
            Return
        End If

        Select Case If(query.ContainsKey("action"), query("action").ToLower(), "")
            Case "list"
                Reply(context.Response, 200, "text/plain", String.Concat(keys.Select(Function(k) k & "=" & m_CGI(k) & vbCrLf)))
            Case "update"
                Dim values As Dictionary(Of String, String) = query
                Using reader As New StreamReader(context.Request.InputStream, Encoding.UTF8)
                    For Each pair As KeyValuePair(Of String, String) In ParseParams(reader.ReadToEnd())
                        values(pair.Key) = pair.Value
                    Next
                End Using
                For Each pair As KeyValuePair(Of String, String) In values
                    If ("root." & pair.Key).StartsWith(prefix, StringComparison.OrdinalIgnoreCase) Then SetCGI("root." & pair.Key, pair.Value)
                Next
                Reply(context.Response, 200, "text/plain", "OK" & vbCrLf)
            Case Else
                Reply(context.Response, 400, "text/plain", "Error: unknown action")
        End Select
    End Sub

    Private Sub SetCGI(ByVal key As String, ByVal value As String)
        If Not m_CGI.ContainsKey(key) Then m_CGIKeys.Add(key)
        m_CGI(key) = value
    End Sub

    Private Function BasicAuthorized(ByVal header As String) As Boolean
        If header Is Nothing OrElse Not header.StartsWith("Basic ", StringComparison.OrdinalIgnoreCase) Then Return False
        Try
            Return Encoding.UTF8.GetString(Convert.FromBase64String(header.Substring(6).Trim())) = m_User & ":" & m_Password
        Catch ex As FormatException
            Return False
        End Try
    End Function

    Private Shared Function ParseParams(ByVal text As String) As Dictionary(Of String, String)
        Dim values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each part As String In text.Split("&"c)
            Dim i As Integer = part.IndexOf("="c)
            If i > 0 Then values(Uri.UnescapeDataString(part.Substring(0, i))) = Uri.UnescapeDataString(part.Substring(i + 1))
        Next
        Return values
    End Function
End Class
