' Parses a PTZ ability XML string into a channel number, a list of control types and preset limits
' for one channel. The constructor creates both nested holders before parsing, so PTZControl and
' Preset are never Nothing, even when the XML is empty or lacks those sections. Parsing reads only
' the direct children of the PTZAbility root and of its PTZControl and Preset elements, and it
' ignores unknown elements. Under Option Compare Text, the name comparisons below are
' case-insensitive.
Option Compare Text

Imports System.Xml

Public Class ClsDevicePTZAbility
    ''' <summary>
    ''' Raw XML kept exactly as passed in. AnalysisPTZAbility loads it from here, so it must be set
    ''' before that call.
    ''' </summary>
    Private m_OrigXML As String
    ''' <summary>
    ''' Stays 0 when the XML is empty or has no channelNO element. It becomes -1 only when channelNO
    ''' is present but not numeric.
    ''' </summary>
    Private m_ChannelNo As Integer
    Private m_PTZControl As ClsPTZAbilityPTZControl
    Private m_Preset As ClsPTZAbilityPreset
    Public ReadOnly Property ChannelNo As Integer
        Get
            Return m_ChannelNo
        End Get
    End Property
    Public ReadOnly Property PTZControl As ClsPTZAbilityPTZControl
        Get
            Return m_PTZControl
        End Get
    End Property
    Public ReadOnly Property Preset As ClsPTZAbilityPreset
        Get
            Return m_Preset
        End Get
    End Property
    Public Sub New(xml As String)
        m_OrigXML = xml
        m_PTZControl = New ClsPTZAbilityPTZControl()
        m_Preset = New ClsPTZAbilityPreset()
        ' An empty or Nothing string skips parsing, leaving the channel at 0, no control types and
        ' every preset limit at -1. Malformed XML makes LoadXml throw out of the constructor.
        If Not String.IsNullOrEmpty(xml) Then AnalysisPTZAbility()
    End Sub
    Private Sub AnalysisPTZAbility()
        Dim xmldoc As XmlDocument = New XmlDocument()
        xmldoc.LoadXml(m_OrigXML)
        ' Document-level children can include a declaration or comment nodes. Only an element
        ' named PTZAbility is processed.
        For Each node As XmlNode In xmldoc.ChildNodes
            If UCase(node.Name) = UCase("PTZAbility") Then
                For Each item As XmlNode In node.ChildNodes
                    If UCase(item.Name) = UCase("channelNO") Then
                        If IsNumeric(item.InnerText) Then
                            m_ChannelNo = item.InnerText
                        Else
                            m_ChannelNo = -1
                        End If
                    ElseIf UCase(item.Name) = UCase("PTZControl") Then
                        For Each node2 As XmlNode In item.ChildNodes
                            If UCase(node2.Name) = UCase("controlType") Then
                                ' The opt attribute holds a comma list. For example, "a, b,a"
                                ' splits to "a", " b" and "a", and after trimming it adds a and b
                                ' once each. A controlType without opt leaves Attributes("opt") as
                                ' Nothing, so reading Value throws.
                                Dim ctList() As String = Split(node2.Attributes("opt").Value, ",")
                                For Each ctItem In ctList
                                    ' List.Contains uses ordinal string equality rather than
                                    ' Option Compare, so two entries that differ only in case are
                                    ' both kept.
                                    If Not m_PTZControl.ControlTypes.Contains(Trim(ctItem)) Then
                                        m_PTZControl.ControlTypes.Add(Trim(ctItem))
                                    End If
                                Next
                            End If
                        Next
                    ElseIf UCase(item.Name) = UCase("Patrol") Then
                        'nothing
                    ElseIf UCase(item.Name) = UCase("Preset") Then
                        For Each node2 As XmlNode In item.ChildNodes
                            If UCase(node2.Name) = UCase("presetNum") Then
                                ' The attribute text is converted implicitly to Integer. A missing
                                ' attribute or non-numeric text throws instead of leaving -1.
                                m_Preset.PresetNumMin = node2.Attributes("min").Value
                                m_Preset.PresetNumMax = node2.Attributes("max").Value
                            ElseIf UCase(node2.Name) = UCase("nameLen") Then
                                m_Preset.NameLen = node2.Attributes("max").Value
                            ElseIf UCase(node2.Name) = UCase("specialNo") Then
                                ' SpecialNo keeps the raw opt string and does not split it.
                                m_Preset.SpecialNo = node2.Attributes("opt").Value
                            ElseIf UCase(node2.Name) = UCase("maxThermometryPresetNum") Then
                                If IsNumeric(node2.InnerText) Then
                                    m_Preset.MaxThermometryPresetNum = node2.InnerText
                                Else
                                    m_Preset.MaxThermometryPresetNum = -1
                                End If
                            End If
                        Next
                    End If
                Next
            End If
        Next

    End Sub
    Public Class ClsPTZAbilityPTZControl
        Public Property ControlTypes As Collections.Generic.List(Of String)
        Public Sub New()
            ControlTypes = New Collections.Generic.List(Of String)
        End Sub

    End Class
    ''' <summary>
    ''' Every numeric limit starts at -1 and SpecialNo starts empty, which marks values the XML did
    ''' not report.
    ''' </summary>
    Public Class ClsPTZAbilityPreset
        Public Property PresetNumMax As Integer
        Public Property PresetNumMin As Integer
        Public Property NameLen As Integer
        Public Property SpecialNo As String
        Public Property MaxThermometryPresetNum As Integer
        Public Sub New()
            PresetNumMax = -1
            PresetNumMin = -1
            NameLen = -1
            SpecialNo = ""
            MaxThermometryPresetNum = -1
        End Sub
    End Class
End Class
