' Parses a device's video-picture capability XML into a channel number and an OSD capability
' object. The constructor stores the text, builds a ClsVideoPicAbilityOSD holding defaults, and
' calls AnalysisVideoPicAbility only when text was given. That method walks the VideoPicAbility
' root and writes straight into m_OSD and m_ChannelNo. The nested class is a plain holder whose
' constructor sets the fallback values the parser overwrites. Option Compare Text makes this
' file's = string comparisons case-insensitive, but List.Contains still matches exactly.
Option Compare Text

Imports System.Collections.Generic
Imports System.Xml
Imports System.Net.Sockets
Imports System.Runtime.CompilerServices
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography
Imports System.Net.Security
Imports MIBELIA.Language


''' <summary>
''' Read-only view of one capability document; both results are fixed once the constructor returns.
''' </summary>
Public Class ClsDeviceVideoPicAbility
#Region "Private Members.."
    ''' <summary>
    ''' Raw XML kept for the parser, which reads it once during construction.
    ''' </summary>
    Private m_OrigXML As String
    ''' <summary>
    ''' Created before parsing, so OSD is never Nothing, even for empty input.
    ''' </summary>
    Private m_OSD As ClsVideoPicAbilityOSD
    ''' <summary>
    ''' Left at the Integer default of 0 when the input is empty or has no channelNO element, and
    ''' set to -1 only when channelNO is present but not numeric.
    ''' </summary>
    Private m_ChannelNo As Integer

#End Region

#Region "Properties.."
    ''' <summary>
    ''' Returns the live object, so callers that change its lists change them for every holder of
    ''' this instance.
    ''' </summary>
    Public ReadOnly Property OSD As ClsVideoPicAbilityOSD
        Get
            Return m_OSD
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Null or empty text skips parsing and leaves the defaults. Malformed XML makes LoadXml throw,
    ''' and the exception leaves the constructor unhandled.
    ''' </summary>
    Public Sub New(ByVal xml As String)
        m_OrigXML = xml
        m_OSD = New ClsVideoPicAbilityOSD
        If Not (String.IsNullOrEmpty(xml)) Then
            AnalysisVideoPicAbility()
        End If
    End Sub

    Public ReadOnly Property ChannelNo As Integer
        Get
            Return m_ChannelNo
        End Get
    End Property

    ''' <summary>
    ''' Only the names it tests are read; any other element at any level is skipped silently.
    ''' Repeated elements append to the lists, and later numeric values replace earlier ones.
    ''' </summary>
    Private Sub AnalysisVideoPicAbility()
        Dim xmlDoc As New System.Xml.XmlDocument

        xmlDoc.LoadXml(m_OrigXML)
        ' ChildNodes of the document also holds the XML declaration and comments; the name test
        ' below passes only the VideoPicAbility root.
        For Each node As XmlNode In xmlDoc.ChildNodes
            If (UCase(node.Name) = UCase("VideoPicAbility")) Then
                For Each node1 As XmlNode In node.ChildNodes
                    If UCase(node1.Name) = UCase("channelNO") Then
                        ' IsNumeric accepts decimals, and CInt then rounds them: "3.6" gives 4.
                        If Microsoft.VisualBasic.IsNumeric(node1.InnerText) Then
                            m_ChannelNo = CInt(node1.InnerText)
                        Else
                            m_ChannelNo = -1
                        End If
                    ElseIf UCase(node1.Name) = UCase("OSD") Then
                        ' Flags below are only ever set to True, so a later false never clears an
                        ' earlier true.
                        For Each node2 As XmlNode In node1.ChildNodes
                            ' ChannelName and Week report support through an enabled child
                            ' element, while OSDColorRGB and OSDMilliSecond carry true or false as
                            ' their own text.
                            If UCase(node2.Name) = UCase("ChannelName") Then
                                For Each node3 As XmlNode In node2.ChildNodes
                                    If UCase(node3.Name) = UCase("enabled") Then
                                        ' Text comparison makes "TRUE" or "True" count. Any other
                                        ' text, including empty, leaves the flag False.
                                        If UCase(node3.InnerText) = UCase("true") Then
                                            m_OSD.IsSupportChannelName = True
                                        End If
                                    End If
                                Next
                            ElseIf UCase(node2.Name) = UCase("Week") Then
                                For Each node3 As XmlNode In node2.ChildNodes
                                    If UCase(node3.Name) = UCase("enabled") Then
                                        If UCase(node3.InnerText) = UCase("true") Then
                                            m_OSD.IsSupportWeek = True
                                        End If
                                    End If
                                Next
                            ElseIf UCase(node2.Name) = UCase("OSDColorRGB") Then
                                If (UCase(node2.InnerText) = UCase("true")) Then
                                    m_OSD.IsSupportOSDColorRGB = True
                                End If
                            ElseIf UCase(node2.Name) = UCase("OSDMilliSecond") Then
                                If (UCase(node2.InnerText) = UCase("true")) Then
                                    m_OSD.IsSupportOSDMilliSecond = True
                                End If
                            ElseIf UCase(node2.Name) = UCase("OSDCharactersNum") Then
                                ' A non-numeric value keeps the -1 from the constructor.
                                If Microsoft.VisualBasic.IsNumeric(node2.InnerText) Then
                                    m_OSD.OSDCharactersNum = CInt(node2.InnerText)
                                End If
                            ElseIf UCase(node2.Name) = UCase("OSDType") Then
                                ' Each list branch reads a comma-separated opt attribute and needs
                                ' the element to carry it. For opt="a, b,a" the trimmed items are
                                ' a, b, a, and the Contains check keeps a and b once each. The
                                ' check is case-sensitive, so "A" and "a" would both be kept.
                                Dim items() As String = Split(node2.Attributes("opt").Value, ",", , CompareMethod.Text)
                                For Each item As String In items
                                    If Not (m_OSD.OSDTypes.Contains(Trim(item))) Then
                                        m_OSD.OSDTypes.Add(Trim(item))
                                    End If
                                Next
                            ElseIf UCase(node2.Name) = UCase("OSDAttrib") Then
                                ' OSDAttribs is a list of Int32, so each untrimmed string item is
                                ' converted to Integer for Contains and Add. An item that cannot
                                ' convert throws InvalidCastException.
                                Dim items() As String = Split(node2.Attributes("opt").Value, ",", , CompareMethod.Text)
                                For Each item As String In items
                                    If Not (m_OSD.OSDAttribs.Contains(item)) Then
                                        m_OSD.OSDAttribs.Add(item)
                                    End If
                                Next
                            ElseIf UCase(node2.Name) = UCase("OSDHourType") Then
                                Dim items() As String = Split(node2.Attributes("opt").Value, ",", , CompareMethod.Text)
                                For Each item As String In items
                                    If Not (m_OSD.OSDHourTypes.Contains(Trim(item))) Then
                                        m_OSD.OSDHourTypes.Add(Trim(item))
                                    End If
                                Next
                            ElseIf UCase(node2.Name) = UCase("FontSize") Then
                                Dim items() As String = Split(node2.Attributes("opt").Value, ",", , CompareMethod.Text)
                                For Each item As String In items
                                    If Not (m_OSD.FontSizeList.Contains(Trim(item))) Then
                                        m_OSD.FontSizeList.Add(Trim(item))
                                    End If
                                Next
                            ElseIf UCase(node2.Name) = UCase("OSDColorType") Then
                                ' Same Int32 conversion as the OSDAttrib branch.
                                Dim items() As String = Split(node2.Attributes("opt").Value, ",", , CompareMethod.Text)
                                For Each item As String In items
                                    If Not (m_OSD.OSDColorTypes.Contains(item)) Then
                                        m_OSD.OSDColorTypes.Add(item)
                                    End If
                                Next
                            ElseIf UCase(node2.Name) = UCase("alignment") Then
                                Dim items() As String = Split(node2.Attributes("opt").Value, ",", , CompareMethod.Text)
                                For Each item As String In items
                                    If Not (m_OSD.Alignments.Contains(Trim(item))) Then
                                        m_OSD.Alignments.Add(Trim(item))
                                    End If
                                Next
                            ElseIf UCase(node2.Name) = UCase("ChannelNumOverlySize") Then
                                ' Unlike boundary below, these are assigned without an IsNumeric
                                ' test. A missing min or max attribute, or a value that cannot
                                ' convert to Integer, throws here instead of keeping -1.
                                m_OSD.ChannelNumOverlySizeMin = node2.Attributes("min").Value
                                m_OSD.ChannelNumOverlySizeMax = node2.Attributes("max").Value
                            ElseIf UCase(node2.Name) = UCase("boundary") Then
                                ' Each bound is tested alone, so a numeric min with a non-numeric
                                ' max updates only the min, and the max stays -1.
                                If Microsoft.VisualBasic.IsNumeric(node2.Attributes("min").Value) Then
                                    m_OSD.BoundaryMin = node2.Attributes("min").Value
                                End If
                                If Microsoft.VisualBasic.IsNumeric(node2.Attributes("max").Value) Then
                                    m_OSD.BoundaryMax = node2.Attributes("max").Value
                                End If
                            ElseIf UCase(node2.Name) = UCase("lowRightTextNumber") Then
                                If Microsoft.VisualBasic.IsNumeric(node2.Attributes("min").Value) Then
                                    m_OSD.LowRightTextNumberMin = node2.Attributes("min").Value
                                End If
                                If Microsoft.VisualBasic.IsNumeric(node2.Attributes("max").Value) Then
                                    m_OSD.LowRightTextNumberMax = node2.Attributes("max").Value
                                End If
                            ElseIf UCase(node2.Name) = UCase("lowLeftTextNumber") Then
                                If Microsoft.VisualBasic.IsNumeric(node2.Attributes("min").Value) Then
                                    m_OSD.LowLeftTextNumberMin = node2.Attributes("min").Value
                                End If
                                If Microsoft.VisualBasic.IsNumeric(node2.Attributes("max").Value) Then
                                    m_OSD.LowLeftTextNumberMax = node2.Attributes("max").Value
                                End If
                            ElseIf UCase(node2.Name) = UCase("boudaryOptionShow") Then
                                ' The element name is matched as spelled, "boudaryOptionShow", so
                                ' a document spelling it differently falls through unmatched.
                                Dim items() As String = Split(node2.Attributes("opt").Value, ",", , CompareMethod.Text)
                                For Each item As String In items
                                    If Not (m_OSD.BoudaryOptionShowList.Contains(Trim(item))) Then
                                        m_OSD.BoudaryOptionShowList.Add(Trim(item))
                                    End If
                                Next
                            End If

                        Next
                    End If
                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' Every field starts at a value the parser only replaces when the document reports it, so a
    ''' reader can tell "not reported" from a real value.
    ''' </summary>
    Public Class ClsVideoPicAbilityOSD
        Public Sub New()
            IsSupportChannelName = False
            IsSupportWeek = False
            IsSupportOSDColorRGB = False
            IsSupportOSDMilliSecond = False
            ' -1 marks a count or range bound the device did not report. A reported value of -1
            ' looks the same.
            OSDCharactersNum = -1
            ChannelNumOverlySizeMax = -1
            ChannelNumOverlySizeMin = -1
            BoundaryMax = -1
            BoundaryMin = -1
            LowRightTextNumberMax = -1
            LowRightTextNumberMin = -1
            LowLeftTextNumberMax = -1
            LowLeftTextNumberMin = -1
            ' Lists start empty rather than Nothing, so callers can enumerate them without a null
            ' check even when the document lacked the element.
            OSDTypes = New List(Of String)
            OSDAttribs = New List(Of Int32)
            OSDHourTypes = New List(Of String)
            FontSizeList = New List(Of String)
            OSDColorTypes = New List(Of Int32)
            Alignments = New List(Of String)
            BoudaryOptionShowList = New List(Of String)
        End Sub

        Public Property IsSupportChannelName As Boolean
        Public Property IsSupportWeek As Boolean
        Public Property IsSupportOSDColorRGB As Boolean
        Public Property IsSupportOSDMilliSecond As Boolean
        Public Property OSDCharactersNum As Integer
        Public Property ChannelNumOverlySizeMax As Integer
        Public Property ChannelNumOverlySizeMin As Integer
        Public Property BoundaryMax As Integer
        Public Property BoundaryMin As Integer
        Public Property LowRightTextNumberMax As Integer
        Public Property LowRightTextNumberMin As Integer
        Public Property LowLeftTextNumberMax As Integer
        Public Property LowLeftTextNumberMin As Integer
        Public Property OSDTypes As List(Of String)
        Public Property OSDAttribs As List(Of Int32)
        Public Property OSDHourTypes As List(Of String)
        Public Property FontSizeList As List(Of String)
        Public Property OSDColorTypes As List(Of Int32)
        Public Property Alignments As List(Of String)
        Public Property BoudaryOptionShowList As List(Of String)

    End Class

End Class
