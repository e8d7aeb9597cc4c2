' Stand-in for the industrial cameras behind the MvCameraControl SDK: their configuration
' (icams.xml), their feature sets with ranges and access modes, the open handles, and the
' GenICam description generated from the features. Used only by MvCamCtrlSDK.
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Xml
Imports T = MIBELIA.MvCamCtrlSDK.MV_XML_InterfaceType

''' <summary>
''' Holds the cameras the stub SDK works with. They are read once from an XML file, named by the
''' MVCAMSDK_ICAMS variable or else icams.xml beside the program, rather than found on the network
''' or over USB as the real SDK does, and their feature values are kept only in memory. MvCamHost
''' loads each camera's configured features and adds read-only identity, resulting-frame-rate,
''' address and payload features. It hands out handles under the Gate lock. It builds node records
''' and a GenICam document from the feature set, where the real SDK reads that description from the
''' device. Access works out, feature by feature, whether writing is allowed now from its conditions
''' and the grabbing state.
''' </summary>
Friend Class MvFeature
    Public Name As String
    Public Category As String
    Public Kind As T
    Public Visibility As MvCamCtrlSDK.MV_XML_Visibility
    Public Description As String
    Public Unit As String
    Public AlwaysReadOnly As Boolean
    ''' <summary>Conditions for writing ("grab=0", "ExposureAuto=0"); when one fails the
    ''' feature is read-only (a command: not available).</summary>
    Public WritableWhen As String() = {}
    Public Value As Long            ' Integer, Boolean (0/1), Enumeration
    Public FloatValue As Double
    Public Text As String = ""
    Public Min As Double
    Public Max As Double
    Public Inc As Long = 1
    Public Entries As New List(Of KeyValuePair(Of String, UInteger))
End Class

Friend Class MvCamera
    Public Serial, Model, Vendor, Version As String
    Public TLayer As UInteger
    Public Mac As ULong
    Public Ip, Mask, Gateway As UInteger
    Public ReadOnly Features As New Dictionary(Of String, MvFeature)
    Public ReadOnly Categories As New List(Of String)
    Public Owner As MvHandle
    Public Triggers As Integer

    Public Function Feature(name As String) As MvFeature
        Dim feat As MvFeature = Nothing
        Features.TryGetValue(name, feat)
        Return feat
    End Function

    Public Function Num(name As String, dflt As Double) As Double
        Dim feat = Feature(name)
        If feat Is Nothing Then Return dflt
        Return If(feat.Kind = T.IFT_IFloat, feat.FloatValue, CDbl(CurrentInt(feat)))
    End Function

    ''' <summary>Integer value, computed for the address and size features.</summary>
    Public Function CurrentInt(feat As MvFeature) As Long
        Select Case feat.Name
            Case "GevCurrentIPAddress" : Return Ip
            Case "GevCurrentSubnetMask" : Return Mask
            Case "GevCurrentDefaultGateway" : Return Gateway
            Case "GevMACAddress" : Return CLng(Mac)
            Case "PayloadSize" : Return CLng(Num("Width", 0) * Num("Height", 0) * MvCamImages.BytesPerPixel(CInt(Num("PixelFormat", 0))))
        End Select
        Return feat.Value
    End Function

    Public Function CurrentFloat(feat As MvFeature) As Double
        Return If(feat.Name = "ResultingFrameRate", FrameRate(), feat.FloatValue)
    End Function

    ''' <summary>Frames per second in free run: the set rate, as far as the exposure allows.</summary>
    Public Function FrameRate() As Double
        Return Math.Min(Num("AcquisitionFrameRate", 10), 1000000.0 / Math.Max(1.0, Num("ExposureTime", 1)))
    End Function

    Public ReadOnly Property Grabbing As Boolean
        Get
            Return Owner IsNot Nothing AndAlso Owner.Grabbing
        End Get
    End Property

    Public Function Access(feat As MvFeature) As MvCamCtrlSDK.MV_XML_AccessMode
        If feat.Kind = T.IFT_ICategory Then Return MvCamCtrlSDK.MV_XML_AccessMode.AM_RO
        Dim writable As Boolean = Not feat.AlwaysReadOnly
        For Each cond In feat.WritableWhen
            Dim parts = cond.Split("="c)
            Dim want As Long = CLng(parts(1))
            If parts(0) = "grab" Then
                If CLng(If(Grabbing, 1, 0)) <> want Then writable = False
            Else
                Dim cur As Double = Num(parts(0), Double.NaN)
                If Double.IsNaN(cur) OrElse CLng(cur) <> want Then writable = False
            End If
        Next
        If feat.Kind = T.IFT_ICommand Then
            Return If(writable, MvCamCtrlSDK.MV_XML_AccessMode.AM_WO, MvCamCtrlSDK.MV_XML_AccessMode.AM_NA)
        End If
        Return If(writable, MvCamCtrlSDK.MV_XML_AccessMode.AM_RW, MvCamCtrlSDK.MV_XML_AccessMode.AM_RO)
    End Function
End Class

Friend Class MvHandle
    Public Id As IntPtr
    Public Cam As MvCamera
    Public Opened As Boolean
    Public Grabbing As Boolean
    Public FrameNum As UInteger
    Public NextDue As Double
    Public ReadOnly Clock As Stopwatch = Stopwatch.StartNew()
    ' Frame buffers: handed out by GetImageBuffer, taken back by FreeImageBuffer, released only
    ' when the handle is destroyed (a stale pointer of the caller never points to freed memory).
    Public BufSize As Integer
    Public ReadOnly FreeBufs As New Queue(Of IntPtr)
    Public ReadOnly OutBufs As New HashSet(Of IntPtr)
    Public ReadOnly AllBufs As New List(Of IntPtr)
    Public Recorder As MvAviWriter
    Public RecWidth, RecHeight As Integer
    Public RecFormat As Integer
End Class

Friend Module MvCamHost

    Friend ReadOnly Gate As New Object
    Friend ReadOnly HandleTable As New Dictionary(Of IntPtr, MvHandle)
    Private m_Cameras As List(Of MvCamera)
    Private m_NextHandle As Long = &H4D560000L

    ''' <summary>The configured cameras, read once from icams.xml.</summary>
    Friend Function Cameras() As List(Of MvCamera)
        SyncLock Gate
            If m_Cameras Is Nothing Then
                m_Cameras = New List(Of MvCamera)
                Dim file As String = Environment.GetEnvironmentVariable("MVCAMSDK_ICAMS")
                If String.IsNullOrEmpty(file) Then
                    file = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "icams.xml")
                End If
                If IO.File.Exists(file) Then Load(file)
            End If
            Return m_Cameras
        End SyncLock
    End Function

    Friend Function NewHandle(cam As MvCamera) As IntPtr
        SyncLock Gate
            m_NextHandle += 16
            Dim h As New MvHandle With {.Id = New IntPtr(m_NextHandle), .Cam = cam}
            HandleTable.Add(h.Id, h)
            Return h.Id
        End SyncLock
    End Function

    Friend Function Find(handle As IntPtr) As MvHandle
        Dim h As MvHandle = Nothing
        SyncLock Gate
            HandleTable.TryGetValue(handle, h)
        End SyncLock
        Return h
    End Function

    Friend Function FindCamera(serial As String) As MvCamera
        For Each cam In Cameras()
            If Not String.IsNullOrEmpty(serial) AndAlso cam.Serial = serial Then Return cam
        Next
        Return Nothing
    End Function

    Friend Function IpToUInt(s As String) As UInteger
        Dim b = Net.IPAddress.Parse(s).GetAddressBytes()
        Return (CUInt(b(0)) << 24) Or (CUInt(b(1)) << 16) Or (CUInt(b(2)) << 8) Or b(3)
    End Function

    Private Function Attr(e As XmlElement, name As String, Optional dflt As String = "") As String
        Return If(e.HasAttribute(name), e.GetAttribute(name), dflt)
    End Function

    Private Function ParseNum(s As String) As Double
        If s.StartsWith("0x", StringComparison.OrdinalIgnoreCase) Then Return Convert.ToInt64(s.Substring(2), 16)
        If s = "true" Then Return 1
        If s = "false" Then Return 0
        Return Double.Parse(s, Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Sub Load(file As String)
        Dim doc As New XmlDocument
        doc.Load(file)
        For Each ce As XmlElement In doc.SelectNodes("/icams/camera")
            Dim cam As New MvCamera With {
                .Serial = Attr(ce, "serial"), .Model = Attr(ce, "model"), .Vendor = Attr(ce, "vendor"),
                .Version = Attr(ce, "version"),
                .TLayer = If(Attr(ce, "transport", "GigE") = "USB3", MvCamCtrlSDK.MV_USB_DEVICE, MvCamCtrlSDK.MV_GIGE_DEVICE),
                .Mac = Convert.ToUInt64(Attr(ce, "mac", "0").Replace("-", "").Replace(":", ""), 16)}
            If cam.TLayer = MvCamCtrlSDK.MV_GIGE_DEVICE Then
                cam.Ip = IpToUInt(Attr(ce, "ip")) : cam.Mask = IpToUInt(Attr(ce, "mask")) : cam.Gateway = IpToUInt(Attr(ce, "gateway", "0.0.0.0"))
            End If
            ' Device identity as read-only strings, then the configured features.
            For Each kv In {({"DeviceVendorName", cam.Vendor}), ({"DeviceModelName", cam.Model}), ({"DeviceVersion", cam.Version}), ({"DeviceSerialNumber", cam.Serial})}
                Add(cam, New MvFeature With {.Name = kv(0), .Category = "DeviceControl", .Kind = T.IFT_IString, .Text = kv(1), .Max = 64, .AlwaysReadOnly = True})
            Next
            For Each cat As XmlElement In ce.SelectNodes("category")
                For Each fe As XmlElement In cat.SelectNodes("feature")
                    Dim feat As New MvFeature With {
                        .Name = Attr(fe, "name"), .Category = Attr(cat, "name"),
                        .Kind = CType([Enum].Parse(GetType(T), "IFT_I" & Attr(fe, "type")), T),
                        .Visibility = CType([Enum].Parse(GetType(MvCamCtrlSDK.MV_XML_Visibility), "V_" & Attr(fe, "visibility", "Beginner")), MvCamCtrlSDK.MV_XML_Visibility),
                        .Description = Attr(fe, "description"), .Unit = Attr(fe, "unit"),
                        .AlwaysReadOnly = Attr(fe, "access", "RW") = "RO",
                        .Min = ParseNum(Attr(fe, "min", "0")), .Max = ParseNum(Attr(fe, "max", "0")), .Inc = CLng(ParseNum(Attr(fe, "inc", "1")))}
                    If fe.HasAttribute("when") Then feat.WritableWhen = Attr(fe, "when").Split(";"c)
                    For Each en In Attr(fe, "entries").Split({","c}, StringSplitOptions.RemoveEmptyEntries)
                        Dim p = en.Split("="c)
                        feat.Entries.Add(New KeyValuePair(Of String, UInteger)(p(0), CUInt(ParseNum(p(1)))))
                    Next
                    Select Case feat.Kind
                        Case T.IFT_IFloat : feat.FloatValue = ParseNum(Attr(fe, "value", "0"))
                        Case T.IFT_IString : feat.Text = Attr(fe, "value")
                        Case T.IFT_ICommand
                        Case Else : feat.Value = CLng(ParseNum(Attr(fe, "value", "0")))
                    End Select
                    Add(cam, feat)
                Next
            Next
            ' Computed features.
            If cam.Feature("AcquisitionFrameRate") IsNot Nothing Then
                Add(cam, New MvFeature With {.Name = "ResultingFrameRate", .Category = "AcquisitionControl", .Kind = T.IFT_IFloat, .Unit = "Hz", .Max = 1000, .AlwaysReadOnly = True})
            End If
            Dim netNames = If(cam.TLayer = MvCamCtrlSDK.MV_GIGE_DEVICE, {"GevCurrentIPAddress", "GevCurrentSubnetMask", "GevCurrentDefaultGateway", "GevMACAddress", "PayloadSize"}, {"PayloadSize"})
            For Each n In netNames
                Add(cam, New MvFeature With {.Name = n, .Category = "TransportLayerControl", .Kind = T.IFT_IInteger, .Max = If(n = "GevMACAddress", &HFFFFFFFFFFFFL, UInteger.MaxValue), .AlwaysReadOnly = True})
            Next
            m_Cameras.Add(cam)
        Next
    End Sub

    Private Sub Add(cam As MvCamera, feat As MvFeature)
        cam.Features(feat.Name) = feat
        If Not cam.Categories.Contains(feat.Category) Then cam.Categories.Add(feat.Category)
    End Sub

    Friend Function SplitWords(name As String) As String
        Return Regex.Replace(name, "(?<=[a-z0-9])(?=[A-Z])", " ")
    End Function

    ''' <summary>The node record of a feature or category, as the XML calls report it.</summary>
    Friend Function Node(cam As MvCamera, name As String) As MvCamCtrlSDK.MV_XML_NODE_FEATURE
        Dim feat = cam.Feature(name)
        Dim n As New MvCamCtrlSDK.MV_XML_NODE_FEATURE With {.strName = name, .strDisplayName = SplitWords(name)}
        If feat Is Nothing Then
            n.enType = T.IFT_ICategory
            n.strDescription = "Category for " & SplitWords(name).ToLowerInvariant() & " features."
        Else
            n.enType = feat.Kind
            n.enVisivility = feat.Visibility
            n.strDescription = If(String.IsNullOrEmpty(feat.Description), n.strDisplayName & (If(String.IsNullOrEmpty(feat.Unit), "", " (" & feat.Unit & ")")), feat.Description)
        End If
        n.strToolTip = n.strDescription
        Return n
    End Function

    ''' <summary>Names below a node: the root holds the categories, a category its features.</summary>
    Friend Function Children(cam As MvCamera, name As String) As List(Of String)
        If name = "Root" Then Return New List(Of String)(cam.Categories)
        Return cam.Features.Values.Where(Function(f) f.Category = name).Select(Function(f) f.Name).ToList()
    End Function

    ''' <summary>The camera's GenICam description (RegisterDescription with a Category per group
    ''' and the feature elements inside Group elements), generated from its feature set.</summary>
    Friend Function GenICamXml(cam As MvCamera) As String
        Dim ns As XNamespace = "http://www.genicam.org/GenApi/Version_1_1"
        Dim inv = Globalization.CultureInfo.InvariantCulture
        Dim root As New XElement(ns + "RegisterDescription",
            New XAttribute("ModelName", cam.Model), New XAttribute("VendorName", cam.Vendor),
            New XAttribute("ToolTip", cam.Model & " GenICam description"), New XAttribute("StandardNameSpace", "None"),
            New XAttribute("SchemaMajorVersion", 1), New XAttribute("SchemaMinorVersion", 1), New XAttribute("SchemaSubMinorVersion", 0),
            New XAttribute("MajorVersion", 1), New XAttribute("MinorVersion", 0), New XAttribute("SubMinorVersion", 0))
        For Each cat In {"Root"}.Concat(cam.Categories)
            Dim ce As New XElement(ns + "Category", New XAttribute("Name", cat), New XAttribute("NameSpace", "Standard"),
                New XElement(ns + "DisplayName", SplitWords(cat)), New XElement(ns + "Visibility", "Beginner"))
            For Each child In Children(cam, cat)
                ce.Add(New XElement(ns + "pFeature", child))
            Next
            root.Add(ce)
        Next
        For Each cat In cam.Categories
            Dim group As New XElement(ns + "Group", New XAttribute("Comment", cat))
            For Each feat In cam.Features.Values.Where(Function(f) f.Category = cat)
                Dim n = Node(cam, feat.Name)
                Dim tag As String = feat.Kind.ToString().Substring(5)
                Dim fe As New XElement(ns + tag, New XAttribute("Name", feat.Name), New XAttribute("NameSpace", If(feat.Name.StartsWith("Gev") OrElse feat.Name.StartsWith("Device") OrElse feat.Name = "PayloadSize", "Standard", "Custom")),
                    New XElement(ns + "ToolTip", n.strToolTip), New XElement(ns + "Description", n.strDescription),
                    New XElement(ns + "DisplayName", n.strDisplayName), New XElement(ns + "Visibility", feat.Visibility.ToString().Substring(2)))
                If feat.AlwaysReadOnly Then fe.Add(New XElement(ns + "ImposedAccessMode", "RO"))
                For Each e In feat.Entries
                    fe.Add(New XElement(ns + "EnumEntry", New XAttribute("Name", e.Key), New XAttribute("NameSpace", "Standard"),
                        New XElement(ns + "DisplayName", e.Key), New XElement(ns + "Value", e.Value)))
                Next
                Select Case feat.Kind
                    Case T.IFT_IInteger
                        fe.Add(New XElement(ns + "Min", CLng(feat.Min)), New XElement(ns + "Max", CLng(feat.Max)), New XElement(ns + "Inc", feat.Inc))
                    Case T.IFT_IFloat
                        fe.Add(New XElement(ns + "Min", feat.Min.ToString(inv)), New XElement(ns + "Max", feat.Max.ToString(inv)))
                        If feat.Unit <> "" Then fe.Add(New XElement(ns + "Unit", feat.Unit))
                    Case T.IFT_IString
                        fe.Add(New XElement(ns + "Length", CLng(feat.Max)))
                End Select
                If feat.Kind <> T.IFT_ICommand Then fe.Add(New XElement(ns + "Streamable", If(feat.AlwaysReadOnly, "No", "Yes")))
                group.Add(fe)
            Next
            root.Add(group)
        Next
        Return New XDeclaration("1.0", "utf-8", Nothing).ToString() & vbLf & root.ToString()
    End Function

    ''' <summary>Windows-style paths from the program work on this host too.</summary>
    Friend Function HostPath(p As String) As String
        If Path.DirectorySeparatorChar <> "\"c AndAlso p IsNot Nothing Then Return p.Replace("\"c, Path.DirectorySeparatorChar)
        Return p
    End Function
End Module
