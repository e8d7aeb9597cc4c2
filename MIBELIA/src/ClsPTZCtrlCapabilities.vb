' Fetches a PTZ channel's capability description from a device and exposes selected values from
' the returned XML as typed properties. LoadPTZCtrlCapabilities must run first: it sends
' RequestCmd through ClsSTDXMLConfig, stores the returned and status XML, and parses the returned
' XML into m_XmlDoc. Every capability property reads from that parsed document, so each call to
' LoadPTZCtrlCapabilities replaces what they report. Option Compare Text makes the string
' comparisons below case-insensitive.
Option Compare Text

Imports NorneTia

Public Class ClsPTZCtrlCapabilities
    Private Const m_RequestCmd As String = "GET /ISAPI/PTZCtrl/channels/<channelID>/capabilities" '获取集成协议功能信息
    ''' <summary>
    ''' Holds the parsed device reply. It is Nothing until LoadPTZCtrlCapabilities runs, and it is
    ''' rebuilt on every load.
    ''' </summary>
    Private m_XmlDoc As Xml.XmlDocument

    Private m_OutputXml As String '设备返回XML
    Private m_StatusXml As String '设备返回状态信息

    Public Property LoginID As Integer
    Public Property ChannelID As Integer

    Public ReadOnly Property RequestCmd As String
        Get
            ' Fills in the channel placeholder on each read, so a later change to ChannelID is
            ' picked up. For example, ChannelID 1 gives "GET
            ' /ISAPI/PTZCtrl/channels/1/capabilities".
            RequestCmd = Replace(m_RequestCmd, "<channelID>", ChannelID)
        End Get
    End Property

    ''' <summary>
    ''' Get the output XML which provided from the device.
    ''' </summary>
    ''' <value>The XML.</value>
    Public ReadOnly Property OutputXml() As String
        Get
            OutputXml = m_OutputXml
        End Get
    End Property

    ''' <summary>
    ''' Get the status XML which provided from the device.
    ''' </summary>
    ''' <value>The XML.</value>
    Public ReadOnly Property StatusXml() As String
        Get
            StatusXml = m_StatusXml
        End Get
    End Property

    Public Sub New(ByVal loginID As Integer, ByVal channelID As Integer)
        Me.LoginID = loginID
        Me.ChannelID = channelID
    End Sub

    Private Sub Init()

    End Sub

    ''' <summary>
    ''' 获取PTZ 云台功能信息
    ''' </summary>
    Public Function LoadPTZCtrlCapabilities() As Boolean
        Try
            Dim result As Boolean
            Dim inputXml As String = String.Empty
            ' LoginID is set on ClsSTDXMLConfig rather than passed to the call, so it must be
            ' assigned immediately before STDXMLConfig for the request to go to this login.
            ClsSTDXMLConfig.LoginID = LoginID
            ' The input XML is empty because the request only reads capabilities. The output and
            ' status strings are filled through their arguments.
            result = ClsSTDXMLConfig.STDXMLConfig(RequestCmd, inputXml, m_OutputXml, m_StatusXml)
            ' m_XmlDoc is replaced before parsing. If the reply is empty or is not valid XML,
            ' LoadXml throws and the function returns False, leaving an empty document behind.
            m_XmlDoc = New Xml.XmlDocument
            m_XmlDoc.LoadXml(m_OutputXml)
            ' The return value reflects only the result of STDXMLConfig, once the reply has parsed
            ' without error.
            Return result
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 预置点最大数
    ''' </summary>
    Public ReadOnly Property MaxPresetNum As Integer
        Get
            Try
                ' Any exception raised here, including one because m_XmlDoc is still Nothing
                ' before a load, is caught and turned into 0.
                Dim val As String = GetNodeText(m_XmlDoc.ChildNodes, "maxPresetNum", False)
                If IsNumeric(val) = True Then
                    ' CInt rounds non-integral text, so "2.5" becomes 2. Text too large for an
                    ' Integer throws OverflowException, which the Catch turns into 0.
                    Return CInt(val)
                Else
                    ' A missing node or non-numeric text such as "" gives 0. The integer
                    ' properties below follow the same pattern, so 0 cannot be told apart from a
                    ' real value of zero.
                    Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try
        End Get
    End Property

    ''' <summary>
    ''' 巡航线路最大数
    ''' </summary>
    Public ReadOnly Property MaxPatrolNum As Integer
        Get
            Try
                Dim val As String = GetNodeText(m_XmlDoc.ChildNodes, "maxPatrolNum", False)
                If IsNumeric(val) = True Then
                    Return CInt(val)
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try
        End Get
    End Property

    ''' <summary>
    ''' 波特率
    ''' </summary>
    Public ReadOnly Property BaudRate As Integer
        Get
            Try
                Dim val As String = GetNodeText(m_XmlDoc.ChildNodes, "baudRate", False)
                If IsNumeric(val) = True Then
                    Return CInt(val)
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try
        End Get
    End Property

    ''' <summary>
    ''' 数据位
    ''' </summary>
    Public ReadOnly Property DataBits As Integer
        Get
            Try
                Dim val As String = GetNodeText(m_XmlDoc.ChildNodes, "dataBits", False)
                If IsNumeric(val) = True Then
                    Return CInt(val)
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try
        End Get
    End Property

    ''' <summary>
    ''' 跟踪速率
    ''' </summary>
    Public ReadOnly Property TrackingRatio As Integer
        Get
            Try
                Dim val As String = GetNodeText(m_XmlDoc.ChildNodes, "TrackingRatio", False)
                If IsNumeric(val) = True Then
                    Return CInt(val)
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try
        End Get
    End Property


    ''' <summary>
    ''' 支持预置点命名
    ''' </summary>
    Public ReadOnly Property PresetNameSupport() As Boolean
        Get
            ' Unlike the integer properties, the Boolean properties have no Try. They therefore
            ' throw if read before LoadPTZCtrlCapabilities has created m_XmlDoc.
            Dim tmpStr As String = GetNodeText(m_XmlDoc.ChildNodes, "presetNameSupport", False)
            ' Only text equal to "true", in any case, gives True. Text such as "1", or a missing
            ' node, gives False.
            If UCase(tmpStr) = "TRUE" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    ''' <summary>
    ''' 支持获取雨刷开关状态
    ''' </summary>
    Public ReadOnly Property WiperStatusSupport() As Boolean
        Get
            Dim tmpStr As String = GetNodeText(m_XmlDoc.ChildNodes, "wiperStatusSupport", False)
            If UCase(tmpStr) = "TRUE" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    ''' <summary>
    ''' 是否支持3D定位 true (0或1)
    ''' </summary>
    Public ReadOnly Property IsSupportPosition3D() As Boolean
        Get
            Dim tmpStr As String = GetNodeText(m_XmlDoc.ChildNodes, "isSupportPosition3D", False)
            If UCase(tmpStr) = "TRUE" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    ''' <summary>
    ''' 是否支持获取云台当前状态 true (0或1)
    ''' </summary>
    Public ReadOnly Property IsSupportPTZTrackStatus() As Boolean
        Get
            Dim tmpStr As String = GetNodeText(m_XmlDoc.ChildNodes, "isSupportPTZTrackStatus", False)
            If UCase(tmpStr) = "TRUE" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    ''' <summary>
    ''' 是否支持PTZ镜头与相应的物理限位是否一致（设置是，获取否）(true:0|1)
    ''' </summary>
    Public ReadOnly Property IsSpportPtzlimiteds() As Boolean
        Get
            ' This property follows the same rule: only text equal to "true", in any case, counts
            ' as supported.
            Dim tmpStr As String = GetNodeText(m_XmlDoc.ChildNodes, "isSpportPtzlimiteds", False)
            If UCase(tmpStr) = "TRUE" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

End Class
