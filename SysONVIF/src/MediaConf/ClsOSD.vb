Imports System.Globalization
Imports System.Security
Imports System.Xml
Imports NorsaLia

Namespace MediaConf
    ''' <summary>
    ''' ONVIF Media OSDs of one video source configuration: the options (how many OSDs of each kind,
    ''' date and time formats) and the OSDs by token. OSDs stays Nothing until the device has answered
    ''' a GetOSDs, so Nothing means the device gives no OSDs.
    ''' </summary>
    Public Class ClsOSD
        ''' <summary>
        ''' The x and y of an OSD position. They are read with ToDecimal and written with ToText, so
        ''' they never depend on the current culture.
        ''' </summary>
        Public Structure VectorStructure
            Public X As Decimal
            Public Y As Decimal
        End Structure

        Public Structure PositionStructure
            Public [Type] As String
            Public Pos As VectorStructure
        End Structure

        ''' <summary>
        ''' The X, Y and Z attributes of a tt:Color. ReadColor leaves all three at 0 when the device
        ''' sends no Color, and ColorXml always writes all three.
        ''' </summary>
        Public Structure ColorStructure
            Public X As Decimal
            Public Y As Decimal
            Public Z As Decimal
        End Structure

        ''' <summary>
        ''' Written only when True, and read as True only when the device's text is "true" in any
        ''' letter case.
        ''' </summary>
        Public Structure TextExtensionStructure
            Public ChannelName As Boolean
        End Structure

        ''' <summary>
        ''' When OSDXml writes this, Nothing or empty DateFormat, TimeFormat and PlainText are left
        ''' out, and so is a FontSize of 0 or less.
        ''' </summary>
        Public Structure TextStringStructure
            Public [Type] As String
            Public DateFormat As String
            Public TimeFormat As String
            Public FontSize As Integer
            Public FontColor As ColorStructure
            Public BackgroundColor As ColorStructure
            Public PlainText As String
            Public Extension As TextExtensionStructure
        End Structure

        ''' <summary>
        ''' A value type. Taking one out of OSDs gives a copy, so a change only reaches the device
        ''' through SetOSD.
        ''' </summary>
        Public Structure OSDStructure
            Public Token As String
            Public [Type] As String
            Public Position As PositionStructure
            Public TextString As TextStringStructure
        End Structure

        ''' <summary>
        ''' The device's "Date" and "Time" attributes land in DateCount and TimeCount. A missing
        ''' attribute gives 0, because Val of an empty string is 0.
        ''' </summary>
        Public Structure MaximumNumberOfOSDsStructure
            Public Total As Integer
            Public PlainText As Integer
            Public DateCount As Integer
            Public TimeCount As Integer
            Public DateAndTime As Integer
        End Structure

        Public Structure TextOptionStructure
            Public DateFormats As List(Of String)
            Public TimeFormats As List(Of String)
        End Structure

        Public Structure OSDOptionsStructure
            Public MaximumNumberOfOSDs As MaximumNumberOfOSDsStructure
            Public TextOption As TextOptionStructure
        End Structure

        Private Const ONVIF_SCHEMA As String = "http://www.onvif.org/ver10/schema"
        Private m_Http As ClsHttp
        Private m_SeriveAddress As String
        Private m_LoginID As Integer
        ''' <summary>
        ''' Comes from the profiles read by ClsMediaConf and may be empty. In that case the Get
        ''' requests go without a ConfigurationToken.
        ''' </summary>
        Private m_VideoSourceConfigurationToken As String
        ''' <summary>
        ''' Stays Nothing until the first GetOSDs that gets a response element and parses it without
        ''' error.
        ''' </summary>
        Private m_OSDs As Dictionary(Of String, OSDStructure)
        ''' <summary>
        ''' Returned by value, but the two format lists inside are references, so callers share them
        ''' with this object.
        ''' </summary>
        Private m_OSDOptions As OSDOptionsStructure

        ''' <summary>
        ''' GetOSDs swaps in a new dictionary rather than clearing this one, so a reference taken
        ''' earlier keeps the old list.
        ''' </summary>
        Public ReadOnly Property OSDs As Dictionary(Of String, OSDStructure)
            Get
                Return m_OSDs
            End Get
        End Property

        Public ReadOnly Property OSDOptions As OSDOptionsStructure
            Get
                Return m_OSDOptions
            End Get
        End Property

        ''' <summary>
        ''' The constructor makes network calls: first the options, then the OSDs.
        ''' </summary>
        Public Sub New(ByVal http As ClsHttp, ByVal seriveAddress As String, ByVal loginID As Integer, ByVal videoSourceConfigurationToken As String)
            m_Http = http
            m_SeriveAddress = seriveAddress
            m_LoginID = loginID
            m_VideoSourceConfigurationToken = videoSourceConfigurationToken
            ' The lists must exist before GetOSDOptions adds to them. Otherwise the Add calls
            ' would fail inside its Try and no formats would be kept.
            m_OSDOptions.TextOption.DateFormats = New List(Of String)
            m_OSDOptions.TextOption.TimeFormats = New List(Of String)

            GetOSDOptions()
            GetOSDs()
        End Sub

        ''' <summary>
        ''' Replaces OSDs with the device's list; a failed call keeps the earlier list.
        ''' </summary>
        Public Sub GetOSDs()
            Dim response As XmlElement = Invoke("GetOSDs", "<trt:GetOSDs>" & ConfigurationTokenXml() & "</trt:GetOSDs>")
            ' With no response element the call returns here, and m_OSDs keeps whatever it held,
            ' Nothing included.
            If response Is Nothing Then Exit Sub

            ' The list is built on the side and only assigned at the end. A parse error part-way
            ' through, such as a malformed x, leaves the earlier list whole.
            Dim osds As New Dictionary(Of String, OSDStructure)
            Try
                ' The "*" namespace matches OSDs elements in any namespace and at any depth under
                ' the response.
                For Each node As XmlElement In response.GetElementsByTagName("OSDs", "*")
                    Dim osd As New OSDStructure
                    ' A missing token attribute gives "". Two OSDs with the same token share one
                    ' key, and the later one replaces the earlier at the store below.
                    osd.Token = node.GetAttribute("token")
                    osd.Type = ChildText(node, "Type")
                    Dim position As XmlElement = Child(node, "Position")
                    If position IsNot Nothing Then
                        osd.Position.Type = ChildText(position, "Type")
                        Dim pos As XmlElement = Child(position, "Pos")
                        If pos IsNot Nothing Then
                            osd.Position.Pos.X = ToDecimal(pos.GetAttribute("x"))
                            osd.Position.Pos.Y = ToDecimal(pos.GetAttribute("y"))
                        End If
                    End If
                    Dim text As XmlElement = Child(node, "TextString")
                    If text IsNot Nothing Then
                        osd.TextString.Type = ChildText(text, "Type")
                        osd.TextString.DateFormat = ChildText(text, "DateFormat")
                        osd.TextString.TimeFormat = ChildText(text, "TimeFormat")
                        osd.TextString.PlainText = ChildText(text, "PlainText")
                        ' The IsNumeric check keeps a missing or non-numeric size from throwing.
                        ' The size stays 0, which OSDXml then leaves out.
                        If IsNumeric(ChildText(text, "FontSize")) Then osd.TextString.FontSize = CInt(ChildText(text, "FontSize"))
                        ' Child returns Nothing for a missing FontColor, and ReadColor then gives
                        ' an all-zero colour.
                        osd.TextString.FontColor = ReadColor(Child(text, "FontColor"))
                        osd.TextString.BackgroundColor = ReadColor(Child(text, "BackgroundColor"))
                        Dim ext As XmlElement = Child(text, "Extension")
                        If ext IsNot Nothing Then osd.TextString.Extension.ChannelName = (UCase(ChildText(ext, "ChannelName")) = "TRUE")
                    End If
                    osds(osd.Token) = osd
                Next
                m_OSDs = osds
            Catch ex As Exception

            End Try
        End Sub

        Private Sub GetOSDOptions()
            Dim response As XmlElement = Invoke("GetOSDOptions", "<trt:GetOSDOptions>" & ConfigurationTokenXml() & "</trt:GetOSDOptions>")
            If response Is Nothing Then Exit Sub

            Try
                For Each max As XmlElement In response.GetElementsByTagName("MaximumNumberOfOSDs", "*")
                    ' Val turns a missing attribute into 0 and "6" into 6. If the response has
                    ' more than one MaximumNumberOfOSDs element, the last one wins.
                    m_OSDOptions.MaximumNumberOfOSDs.Total = Val(max.GetAttribute("Total"))
                    m_OSDOptions.MaximumNumberOfOSDs.PlainText = Val(max.GetAttribute("PlainText"))
                    m_OSDOptions.MaximumNumberOfOSDs.DateCount = Val(max.GetAttribute("Date"))
                    m_OSDOptions.MaximumNumberOfOSDs.TimeCount = Val(max.GetAttribute("Time"))
                    m_OSDOptions.MaximumNumberOfOSDs.DateAndTime = Val(max.GetAttribute("DateAndTime"))
                Next
                For Each textOption As XmlElement In response.GetElementsByTagName("TextOption", "*")
                    For Each node As XmlNode In textOption.ChildNodes
                        If UCase(node.LocalName) = UCase("DateFormat") Then
                            ' Formats are appended in document order. This is only called from the
                            ' constructor, so the lists start empty.
                            m_OSDOptions.TextOption.DateFormats.Add(node.InnerText)
                        ElseIf UCase(node.LocalName) = UCase("TimeFormat") Then
                            m_OSDOptions.TextOption.TimeFormats.Add(node.InnerText)
                        End If
                    Next
                Next
            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' True only when the device answers with SetOSDResponse. The local OSDs is not updated;
        ''' call GetOSDs to see the change.
        ''' </summary>
        Public Function SetOSD(ByVal osd As OSDStructure) As Boolean
            Return Invoke("SetOSD", "<trt:SetOSD>" & OSDXml(osd) & "</trt:SetOSD>") IsNot Nothing
        End Function

        Public Function CreateOSD(ByVal osd As OSDStructure) As Boolean
            Return Invoke("CreateOSD", "<trt:CreateOSD>" & OSDXml(osd) & "</trt:CreateOSD>") IsNot Nothing
        End Function

        ''' <summary>
        ''' Only the token is sent, so the other fields of osd do not matter.
        ''' </summary>
        Public Function DeleteOSD(ByVal osd As OSDStructure) As Boolean
            Return Invoke("DeleteOSD", "<trt:DeleteOSD><trt:OSDToken>" & SecurityElement.Escape(osd.Token) & "</trt:OSDToken></trt:DeleteOSD>") IsNot Nothing
        End Function

        ''' <summary>
        ''' Sends one media request with the login's security header and returns the
        ''' operation's response element, or Nothing for a fault, an error or no reply.
        ''' </summary>
        Private Function Invoke(ByVal operation As String, ByVal body As String) As XmlElement
            Dim request As String = XML_HEADER
            request += "<s:Envelope xmlns:s=""http://www.w3.org/2003/05/soap-envelope"" xmlns:trt=""" & ONVIF_WSDL_MEDIA & """ xmlns:tt=""" & ONVIF_SCHEMA & """>"
            ' The header is built from the credentials stored under this login id, so all requests
            ' of one ClsONVIF share one login.
            request += GetSecurityHeader(m_LoginID)
            request += "<s:Body>" & body & "</s:Body>"
            request += "</s:Envelope>"

            m_Http.Connect(m_SeriveAddress)
            ' The SOAP action is the quoted media namespace plus "/" and the operation, for
            ' example ".../GetOSDs", and it must match the body.
            m_Http.SetONVIFHeader("""" & ONVIF_WSDL_MEDIA & "/" & operation & """")
            m_Http.Write(NorneTia.ClsUtility.StrToBase64Bytes(request))
            Try
                Dim result As New XmlDocument()
                result.LoadXml(m_Http.Read())
                ' Finds operation & "Response" in any namespace; for "DeleteOSD" that is
                ' "DeleteOSDResponse". A SOAP fault has no such element, so it falls through to
                ' Nothing, as a read or parse error does.
                Dim found As XmlNodeList = result.GetElementsByTagName(operation & "Response", "*")
                If found.Count > 0 Then Return CType(found(0), XmlElement)
            Catch ex As Exception

            End Try
            Return Nothing
        End Function

        Private Function ConfigurationTokenXml() As String
            ' With no token the element is left out entirely, not sent empty.
            If String.IsNullOrEmpty(m_VideoSourceConfigurationToken) Then Return ""
            Return "<trt:ConfigurationToken>" & SecurityElement.Escape(m_VideoSourceConfigurationToken) & "</trt:ConfigurationToken>"
        End Function

        ''' <summary>
        ''' The OSD as a tt:OSDConfiguration in a trt:OSD element, on this video source.
        ''' </summary>
        Private Function OSDXml(ByVal osd As OSDStructure) As String
            ' Each string goes through SecurityElement.Escape, so "Dock <2> & yard" is sent as
            ' "Dock &lt;2&gt; &amp; yard".
            Dim xml As String = "<trt:OSD token=""" & SecurityElement.Escape(osd.Token) & """>"
            xml += "<tt:VideoSourceConfigurationToken>" & SecurityElement.Escape(m_VideoSourceConfigurationToken) & "</tt:VideoSourceConfigurationToken>"
            xml += "<tt:Type>" & SecurityElement.Escape(osd.Type) & "</tt:Type>"
            xml += "<tt:Position><tt:Type>" & SecurityElement.Escape(osd.Position.Type) & "</tt:Type>"
            ' ToText writes 0.25 as "0.25" under any locale.
            xml += "<tt:Pos x=""" & ToText(osd.Position.Pos.X) & """ y=""" & ToText(osd.Position.Pos.Y) & """/></tt:Position>"
            xml += "<tt:TextString><tt:Type>" & SecurityElement.Escape(osd.TextString.Type) & "</tt:Type>"
            If Not String.IsNullOrEmpty(osd.TextString.DateFormat) Then xml += "<tt:DateFormat>" & SecurityElement.Escape(osd.TextString.DateFormat) & "</tt:DateFormat>"
            If Not String.IsNullOrEmpty(osd.TextString.TimeFormat) Then xml += "<tt:TimeFormat>" & SecurityElement.Escape(osd.TextString.TimeFormat) & "</tt:TimeFormat>"
            If osd.TextString.FontSize > 0 Then xml += "<tt:FontSize>" & osd.TextString.FontSize & "</tt:FontSize>"
            ' Both colours are always written, as zeros when never set.
            xml += "<tt:FontColor>" & ColorXml(osd.TextString.FontColor) & "</tt:FontColor>"
            xml += "<tt:BackgroundColor>" & ColorXml(osd.TextString.BackgroundColor) & "</tt:BackgroundColor>"
            If Not String.IsNullOrEmpty(osd.TextString.PlainText) Then xml += "<tt:PlainText>" & SecurityElement.Escape(osd.TextString.PlainText) & "</tt:PlainText>"
            If osd.TextString.Extension.ChannelName Then xml += "<tt:Extension><tt:ChannelName>true</tt:ChannelName></tt:Extension>"
            xml += "</tt:TextString>"
            xml += "</trt:OSD>"
            Return xml
        End Function

        Private Shared Function ColorXml(ByVal color As ColorStructure) As String
            Return "<tt:Color X=""" & ToText(color.X) & """ Y=""" & ToText(color.Y) & """ Z=""" & ToText(color.Z) & """/>"
        End Function

        Private Shared Function ReadColor(ByVal parent As XmlElement) As ColorStructure
            Dim color As New ColorStructure
            Dim node As XmlElement = Child(parent, "Color")
            If node IsNot Nothing Then
                color.X = ToDecimal(node.GetAttribute("X"))
                color.Y = ToDecimal(node.GetAttribute("Y"))
                color.Z = ToDecimal(node.GetAttribute("Z"))
            End If
            Return color
        End Function

        ''' <summary>
        ''' Looks only at direct child elements, matches local names in any letter case and any
        ''' namespace, and returns the first match. It returns Nothing when the parent itself is
        ''' Nothing.
        ''' </summary>
        Private Shared Function Child(ByVal parent As XmlElement, ByVal localName As String) As XmlElement
            If parent Is Nothing Then Return Nothing
            For Each node As XmlNode In parent.ChildNodes
                If node.NodeType = XmlNodeType.Element AndAlso UCase(node.LocalName) = UCase(localName) Then Return CType(node, XmlElement)
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Nothing means the element is absent. An element that is present but empty gives "".
        ''' </summary>
        Private Shared Function ChildText(ByVal parent As XmlElement, ByVal localName As String) As String
            Dim node As XmlElement = Child(parent, localName)
            If node Is Nothing Then Return Nothing
            Return node.InnerText
        End Function

        ''' <summary>
        ''' NumberStyles.Float accepts a sign, a decimal point and an exponent, but not thousands
        ''' separators: "-0.95" gives -0.95 and "1e-1" gives 0.1. Empty gives 0, and any other bad
        ''' text throws to the caller's Try.
        ''' </summary>
        Private Shared Function ToDecimal(ByVal text As String) As Decimal
            If String.IsNullOrEmpty(text) Then Return 0
            Return Decimal.Parse(text, NumberStyles.Float, CultureInfo.InvariantCulture)
        End Function

        Private Shared Function ToText(ByVal value As Decimal) As String
            Return value.ToString(CultureInfo.InvariantCulture)
        End Function
    End Class
End Namespace
