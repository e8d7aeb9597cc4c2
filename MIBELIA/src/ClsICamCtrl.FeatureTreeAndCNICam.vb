' Builds feature trees for two camera families and forwards calls for the second family's SDK.
' GetFeatureNode starts from a device node (see GetRootNode), reads its children through
' GetChildren, and recurses depth-first into a FeatureNode tree. It filters nodes by device type
' and records each kept name in m_ICAMExistsFeatures. ParseRegisterDescription instead reads the
' XML held in m_ICAMFeatureDoc through ParseFeature. The CNICam members pass CNICamHandle to
' ClsChinaVision. CNICamFrameCallback queues copies of incoming frames in m_FrameInfoCQ, and
' GetCNICamImage turns m_pFrameBuffer into a BMP image. Option Compare Text makes every string "="
' and Select Case in this class ignore case.
Option Compare Text

Imports System.Collections.Concurrent
Imports System.Diagnostics.CodeAnalysis
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices
Imports NorneTia
Imports GSXML
Imports SysConstant
Imports SysGlobal

Partial Public Class ClsICamCtrl


    ''' <summary>
    ''' Holds the parsed register description: header attributes, a flat map of every feature keyed
    ''' by name, and the categories that point into that map.
    ''' </summary>
    Public Class RegisterDescription

        Public Property VendorName As String

        Public Property ModelName As String

        Public Property StandardNameSpace As String

        Public Property ToolTip As String

        Public Property Categories As New List(Of CategoryNode)

        ''' <summary>
        ''' Filled by ParseRegisterDescription, where the first feature seen with a given name is
        ''' kept and later duplicates are dropped.
        ''' </summary>
        Public Property Nodes As New Dictionary(Of String, FeatureNode)


    End Class

    ''' <summary>
    ''' One Category element; its Features keep pFeature order and share instances with
    ''' RegisterDescription.Nodes when the name resolves.
    ''' </summary>
    Public Class CategoryNode

        Public Property CategoryName As String

        Public Property CategoryNameSpace As String

        Public Property Features As New List(Of FeatureNode)

    End Class

    ''' <summary>
    ''' Reads a node's children into a 2 MiB (2,097,152-byte) unmanaged buffer and copies the list
    ''' out before freeing it; returns Nothing when no device handle is open.
    ''' </summary>
    Public Function GetChildren(ByRef pstNode As ClsMvCamCtrl.MV_XML_NODE_FEATURE) As ClsMvCamCtrl.MV_XML_NODES_LIST
        If (m_ICamHandle = IntPtr.Zero) Then
            Return Nothing
        Else
            Dim pstNodesList As IntPtr
            Dim nSize As Integer = 1024 * 1024 * 2
            pstNodesList = Marshal.AllocHGlobal(nSize)
            Call ClsMvCamCtrl.MV_XML_GetChildren(m_ICamHandle, pstNode, pstNodesList)
            ' The managed copy must be taken before FreeHGlobal, since the list is read straight
            ' from that buffer.
            Dim stNodesList As ClsMvCamCtrl.MV_XML_NODES_LIST = Marshal.PtrToStructure(Of ClsMvCamCtrl.MV_XML_NODES_LIST)(pstNodesList)
            Marshal.FreeHGlobal(pstNodesList)
            Return stNodesList
        End If
    End Function

    ''' <summary>
    ''' Converts one device node, and recursively all its children, into a FeatureNode; returns
    ''' Nothing for a nameless or filtered non-category node, which its parent then skips.
    ''' </summary>
    Public Function GetFeatureNode(node As ClsMvCamCtrl.MV_XML_NODE_FEATURE) As FeatureNode
        Dim ret As New FeatureNode
        Dim childList As ClsMvCamCtrl.MV_XML_NODES_LIST
        Dim featureType As FeatureTypeEnum = CType(node.enType, FeatureTypeEnum)
        Dim featureName As String = node.strName
        Dim intValueType As FeatureIntValueTypeEnum
        Try
            ' Category nodes bypass the name and validity filters and the access-mode lookup, and
            ' two category names are renamed so later lookups see "AnalogControl" and
            ' "TransportLayerControl".
            If featureType = FeatureTypeEnum.ICategory Then
                If featureName = "AnalogControls" Then
                    featureName = "AnalogControl"
                ElseIf node.strName = "GigeVisionControl" Then
                    featureName = "TransportLayerControl"
                End If
            Else
                If String.IsNullOrEmpty(featureName) Then
                    Return Nothing
                End If
                ' For CNICAM devices only names in m_ICAMValidFeatures survive, and these four
                ' names are dropped even if listed there.
                If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM AndAlso (Not m_ICAMValidFeatures.Contains(featureName) OrElse featureName = "ExposureTimeMin" OrElse featureName = "ExposureTime" OrElse featureName = "WidthMax" OrElse featureName = "HeightMax") Then
                    Return Nothing
                End If
                If featureType = FeatureTypeEnum.IInteger Then
                    ' Chooses how an integer value is shown: for example GevCurrentIPAddress
                    ' becomes Ip, GevMACAddress Mac, GevSCSP Hex, and any unlisted integer plain
                    ' Int.
                    Select Case featureName
                        Case TransportLayerControlEnum.GevLinkSpeed.ToString(),
                             TransportLayerControlEnum.GevHeartbeatTimeout.ToString(),
                             TransportLayerControlEnum.GevTimestampTickFrequency.ToString(),
                             TransportLayerControlEnum.GevTimestampValue.ToString(),
                             TransportLayerControlEnum.GevMCDA.ToString(),
                             TransportLayerControlEnum.GevMCSP.ToString()
                            intValueType = FeatureIntValueTypeEnum.Text
                        Case TransportLayerControlEnum.GevCurrentIPAddress.ToString(),
                             TransportLayerControlEnum.GevCurrentSubnetMask.ToString(),
                             TransportLayerControlEnum.GevCurrentDefaultGateway.ToString(),
                             TransportLayerControlEnum.GevPersistentIPAddress.ToString(),
                             TransportLayerControlEnum.GevPersistentSubnetMask.ToString(),
                             TransportLayerControlEnum.GevPersistentDefaultGateway.ToString(),
                             TransportLayerControlEnum.GevSCDA.ToString()
                            intValueType = FeatureIntValueTypeEnum.Ip
                        Case TransportLayerControlEnum.GevMACAddress.ToString()
                            intValueType = FeatureIntValueTypeEnum.Mac
                        Case DeviceControlEnum.BoardDeviceType.ToString(),
                             DigitalIOControlEnum.LineStatusAll.ToString(),
                             ActionControlEnum.ActionDeviceKey.ToString(),
                             ActionControlEnum.ActionGroupMask.ToString(),
                             ActionControlEnum.ActionGroupKey.ToString(),
                             TransportLayerControlEnum.GevSCSP.ToString()
                            intValueType = FeatureIntValueTypeEnum.Hex
                        Case Else
                            intValueType = FeatureIntValueTypeEnum.Int
                    End Select
                Else
                    intValueType = FeatureIntValueTypeEnum.NotInt
                End If
                Try
                    ' The access mode is looked up by the node's original name; with no handle
                    ' open this yields AM_NI.
                    ret.FeatureAccessMode = CType(XML_GetNodeAccessModeEx(node.strName), FeatureAccessModeEnum)
                Catch ex As Exception
                    Throw ex
                End Try
            End If
            ret.Feature = node
            ret.FeatureName = featureName
            ret.FeatureDisplayName = node.strDisplayName
            ret.FeatureType = featureType
            ret.FeatureIntValueType = intValueType
            ret.FeatureDescription = node.strDescription
            ret.FeatureToolTip = node.strToolTip
            ret.FeatureVisibility = CType(node.enVisivility, FeatureVisibilityEnum)
            childList = GetChildren(node)
            ' Each child is converted recursively; children that come back as Nothing are left
            ' out, so Features stays Nothing when none survive.
            For idx As Integer = 0 To CInt(childList.nNodeNum) - 1
                Dim child As ClsMvCamCtrl.MV_XML_NODE_FEATURE = childList.stNodes(idx)
                Dim childNode As FeatureNode = GetFeatureNode(child)
                If childNode IsNot Nothing Then
                    ' The array grows one slot per kept child: the first gives length 1, and ReDim
                    ' Preserve to the old Length gives length 2 for the second.
                    If ret.Features Is Nothing Then
                        ReDim ret.Features(0)
                    Else
                        ReDim Preserve ret.Features(ret.Features.Length)
                    End If
                    ret.Features(ret.Features.Length - 1) = childNode
                End If
            Next
            ' Records a name once, so m_ICAMExistsFeatures holds every non-filtered name reached,
            ' including the renamed category names.
            If Not m_ICAMExistsFeatures.Contains(featureName) Then
                m_ICAMExistsFeatures.Add(featureName)
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return ret
    End Function


    ''' <summary>
    ''' Runs two passes over the root's children. The first collects every feature into reg.Nodes,
    ''' so the second can resolve category pFeature names to features that may appear anywhere in
    ''' the document.
    ''' </summary>
    Private Function ParseRegisterDescription() As RegisterDescription
        Dim regDesc As ClsXmlNode = m_ICAMFeatureDoc.SelectSingleNode("RegisterDescription")

        Dim reg As New RegisterDescription With {
            .VendorName = regDesc.GetAttribute("VendorName"),
            .ModelName = regDesc.GetAttribute("ModelName"),
            .StandardNameSpace = regDesc.GetAttribute("StandardNameSpace"),
            .ToolTip = regDesc.GetAttribute("ToolTip")
        }
        ' Unwraps Group elements up to two levels deep; at the top level, nodes whose names begin
        ' with "#" and Category elements are not parsed as features.
        For Each node As ClsXmlNode In regDesc.ChildNodes
            If node.Name = "Group" Then
                For Each child As ClsXmlNode In node.ChildNodes
                    If child.Name = "Group" Then
                        For Each c1 As ClsXmlNode In child.ChildNodes
                            Dim f1 As FeatureNode = ParseFeature(c1)
                            ' A duplicate feature name keeps the first parsed node.
                            If Not reg.Nodes.ContainsKey(f1.FeatureName) Then
                                reg.Nodes.Add(f1.FeatureName, f1)
                            End If
                        Next
                    Else
                        Dim fnode As FeatureNode = ParseFeature(child)
                        If Not reg.Nodes.ContainsKey(fnode.FeatureName) Then
                            reg.Nodes.Add(fnode.FeatureName, fnode)
                        End If
                    End If

                Next
            ElseIf node.Name.StartsWith("#") = False AndAlso node.Name <> "Category" Then
                Dim fnode As FeatureNode = ParseFeature(node)
                If Not reg.Nodes.ContainsKey(fnode.FeatureName) Then
                    reg.Nodes.Add(fnode.FeatureName, fnode)
                End If
            End If
        Next


        For Each node As ClsXmlNode In regDesc.ChildNodes

            If node.Name = "Category" Then
                Dim pFeatures As ClsXmlNodeList = node.SelectNodes("pFeature")
                Dim cat As New CategoryNode With {
                    .CategoryName = node.GetAttribute("Name"),
                    .CategoryNameSpace = node.GetAttribute("NameSpace")
                }
                For Each p As ClsXmlNode In pFeatures
                    Dim pName As String = p.InnerText.Trim
                    ' A resolved name adds the shared FeatureNode; an unknown name gets a
                    ' placeholder that carries only the name and the type string "(Reference)".
                    If reg.Nodes.ContainsKey(pName) Then
                        cat.Features.Add(reg.Nodes(pName))
                    Else
                        Dim fnode As New FeatureNode With {
                        .FeatureName = pName,
                        .FeatureTypeStr = "(Reference)"
                    }
                        cat.Features.Add(fnode)
                    End If
                Next
                reg.Categories.Add(cat)
            End If

        Next
        Return reg
    End Function

    ''' <summary>
    ''' Uses the element name as the type string and reads Name and NameSpace. Description,
    ''' Visibility and EnumEntry children are handled specially; any other child element is stored
    ''' in Attributes by element name, and a later one with the same name overwrites an earlier one.
    ''' </summary>
    Private Function ParseFeature(node As ClsXmlNode) As FeatureNode
        Dim ret As New FeatureNode With {
            .FeatureTypeStr = node.Name
        }
        ret.FeatureName = node.GetAttribute("Name")
        ret.FeatureNameSpace = node.GetAttribute("NameSpace")
        For Each n As ClsXmlNode In node.ChildNodes
            If n.NodeType = ClsXmlNode.XmlNodeType.ELEMENT Then
                If n.Name = "Description" Then
                    ret.FeatureDescription = n.InnerText.Trim
                ElseIf n.Name = "Visibility" Then
                    ret.FeatureVisibilityStr = n.InnerText.Trim
                ElseIf n.Name = "EnumEntry" Then
                    Dim e1 As New EnumEntryNode With {
                                .EnumEntryName = n.GetAttribute("Name"),
                                .EnumEntryNameSpace = n.GetAttribute("NameSpace")
                            }
                    ' The entry is stored on its first child node and later fields land on that
                    ' same instance; an EnumEntry with no child nodes never reaches EnumEntries,
                    ' and a repeated entry name keeps the first.
                    For Each e As ClsXmlNode In n.ChildNodes
                        If e.Name = "ToolTip" Then
                            e1.ToolTip = e.Value
                        ElseIf e.Name = "Description" Then
                            e1.Description = e.Value
                        ElseIf e.Name = "DisplayName" Then
                            e1.DisplayName = e.Value
                        ElseIf e.Name = "Value" Then
                            e1.EnumEntryValue = e.Value
                        End If
                        If Not ret.EnumEntries.ContainsKey(e1.EnumEntryName) Then
                            ret.EnumEntries.Add(e1.EnumEntryName, e1)
                        End If
                    Next
                Else
                    ret.Attributes(n.Name) = n.InnerText.Trim
                End If
            End If
        Next
        Return ret
    End Function

    ''' <summary>
    ''' Returns Integer.MinValue when no handle is open; otherwise returns the SDK's status
    ''' unchanged.
    ''' </summary>
    Public Function GetGenICamXML(pData As IntPtr, nDataSize As UInt32, ByRef pnDataLen As UInt32) As Integer
        If (m_ICamHandle = IntPtr.Zero) Then
            Return Integer.MinValue
        Else
            Return ClsMvCamCtrl.MV_XML_GetGenICamXML(m_ICamHandle, pData, nDataSize, pnDataLen)
        End If
    End Function

    ''' <summary>
    ''' Returns AM_NI with no handle open; otherwise returns whatever mode the SDK call wrote into
    ''' enAccessMode.
    ''' </summary>
    Public Function XML_GetNodeAccessModeEx(strName As String) As ClsMvCamCtrl.MV_XML_AccessMode
        Dim enAccessMode As ClsMvCamCtrl.MV_XML_AccessMode
        If (m_ICamHandle = IntPtr.Zero) Then
            Return ClsMvCamCtrl.MV_XML_AccessMode.AM_NI

        Else
            Call ClsMvCamCtrl.MV_XML_GetNodeAccessMode(m_ICamHandle, strName, enAccessMode)
            Return enAccessMode
        End If
    End Function

    ''' <summary>
    ''' Returns Nothing with no handle open; otherwise the SDK fills a new node structure.
    ''' </summary>
    Public Function GetRootNode() As ClsMvCamCtrl.MV_XML_NODE_FEATURE
        If (m_ICamHandle = IntPtr.Zero) Then
            Return Nothing
        Else
            Dim RootNode As New ClsMvCamCtrl.MV_XML_NODE_FEATURE()
            Call ClsMvCamCtrl.MV_XML_GetRootNode(m_ICamHandle, RootNode)
            Return RootNode
        End If
    End Function

    ''' <summary>
    ''' Nothing for an IntPtr is IntPtr.Zero, so callers see a zero pointer when no handle is open.
    ''' </summary>
    Public Function GetNodeFeature(ByRef pstNode As ClsMvCamCtrl.MV_XML_NODE_FEATURE) As IntPtr
        If (m_ICamHandle = IntPtr.Zero) Then
            Return Nothing
        Else
            Dim pFeature As IntPtr = Nothing
            Call ClsMvCamCtrl.MV_XML_GetNodeFeature(m_ICamHandle, pstNode, pFeature)
            Return pFeature
        End If
    End Function

    ''' <summary>
    ''' With no handle open, IFT_IValue is returned as the default interface type.
    ''' </summary>
    Public Function XML_GetNodeInterfaceTypeEx(strName As String) As ClsMvCamCtrl.MV_XML_InterfaceType
        Dim enInterfaceType As ClsMvCamCtrl.MV_XML_InterfaceType
        If (m_ICamHandle = IntPtr.Zero) Then
            Return ClsMvCamCtrl.MV_XML_InterfaceType.IFT_IValue
        Else
            Call ClsMvCamCtrl.MV_XML_GetNodeInterfaceType(m_ICamHandle, strName, enInterfaceType)
            Return enInterfaceType
        End If
    End Function

    ''' <summary>
    ''' This and the following CNICam members pass CNICamHandle and their arguments straight to
    ''' ClsChinaVision and return its status code as is.
    ''' </summary>
    Public Function CNICamShowSettingPage(bShow As Integer) As Integer
        Return ClsChinaVision.CameraShowSettingPage(CNICamHandle, bShow)
    End Function

    Public Function CNICamSetWbWindow(iHOff As Integer, iVOff As Integer, iWidth As Integer, iHeight As Integer) As Integer
        Return ClsChinaVision.CameraSetWbWindow(CNICamHandle, iHOff, iVOff, iWidth, iHeight)
    End Function

    Public Function CNICamCustomizeReferWin(iWinType As Integer, hParent As IntPtr, ByRef piHOff As Integer, ByRef piVOff As Integer, ByRef piWidth As Integer, ByRef piHeight As Integer) As Integer
        Return ClsChinaVision.CameraCustomizeReferWin(CNICamHandle, iWinType, hParent, piHOff, piVOff, piWidth, piHeight)
    End Function

    Public Function CNICamCustomizeDeadPixels(hParent As IntPtr) As Integer
        Return ClsChinaVision.CameraCustomizeDeadPixels(CNICamHandle, hParent)
    End Function

    Public Function CNICamCustomizeUndistort(hParent As IntPtr) As Integer
        Return ClsChinaVision.CameraCustomizeUndistort(CNICamHandle, hParent)
    End Function


    Public Function CNICamSaveParameter(iTeam As Integer) As Integer
        Return ClsChinaVision.CameraSaveParameter(CNICamHandle, iTeam)
    End Function

    Public Function CNICamLoadParameter(iTeam As Integer) As Integer
        Return ClsChinaVision.CameraLoadParameter(CNICamHandle, iTeam)
    End Function

    Public Function CNICamSetOnceWB() As Integer
        Return ClsChinaVision.CameraSetOnceWB(CNICamHandle)
    End Function

    Public Function CNICamPlay() As Integer
        Return ClsChinaVision.CameraPlay(CNICamHandle)
    End Function

    Public Function CNICamStop() As Integer
        Return ClsChinaVision.CameraStop(CNICamHandle)
    End Function

    Public Function CNICamPause() As Integer
        Return ClsChinaVision.CameraPause(CNICamHandle)
    End Function

    Public Function CNICamGetInPutIOModeCapbility(iInputIOIndex As Integer, ByRef piCapbility As UInteger) As Integer
        Return ClsChinaVision.CameraGetInPutIOModeCapbility(CNICamHandle, iInputIOIndex, piCapbility)
    End Function

    Public Function CNICamGetOutPutIOModeCapbility(iOutputIOIndex As Integer, ByRef piCapbility As UInteger) As Integer
        Return ClsChinaVision.CameraGetOutPutIOModeCapbility(CNICamHandle, iOutputIOIndex, piCapbility)
    End Function


    ''' <summary>
    ''' Builds a 24-bit BMP in memory from m_CNICamFrameInfo and m_pFrameBuffer and hands back the
    ''' frame head boxed in outFrameHead, which CNICamFlatFieldingCorrectSetParameter can take back.
    ''' </summary>
    Public Function GetCNICamImage(ByRef outFrameHead As Object) As Image
        Dim stFileHead As New ClsChinaVision.BITMAPFILEHEADER
        Dim stHead As New ClsChinaVision.BITMAPINFOHEADER()
        Dim stream As New MemoryStream()
        Dim item As New ICamFrameInfoStructure
        Dim frameHead As ClsChinaVision.tSdkFrameHead
        frameHead = m_CNICamFrameInfo
        outFrameHead = frameHead
        ' BMP rows take a multiple of four bytes: a 1294-pixel row of 3,882 bytes takes 3,884.
        Dim stride As Integer = (frameHead.iWidth * 3 + 3) And Not 3

        With stFileHead
            ' &H4D42 is written little-endian as the bytes "BM". Pixel data starts after the
            ' 14-byte file header and the 40-byte info header, so a 1294 x 964 frame gives 54 +
            ' 3,884 * 964 = 3,744,230 bytes.
            .bfType = &H4D42
            .bfOffBits = 14 + 40
            .bfSize = 14 + 40 + stride * frameHead.iHeight
            .bfReserved1 = 0
            .bfReserved2 = 0
        End With

        With stHead
            .biBitCount = 24
            .biClrImportant = 0
            .biClrUsed = 0
            .biCompression = 0
            .biPlanes = 1
            .biSize = 40

            ' A positive height marks the BMP as bottom-up, so the first row copied from
            ' m_pFrameBuffer is shown as the bottom row.
            .biHeight = frameHead.iHeight
            .biWidth = frameHead.iWidth
            .biXPelsPerMeter = 0
            .biYPelsPerMeter = 0
            ' Zero is allowed here because biCompression 0 means uncompressed RGB.
            .biSizeImage = 0


        End With
        Dim writer As New IO.BinaryWriter(stream)
        Dim data As Byte() = New Byte(13) {}
        ' One 54-byte unmanaged buffer is reused for both headers. The 14- and 40-byte copies
        ' assume the structures marshal to exactly those sizes.
        Dim header As IntPtr = Marshal.AllocHGlobal(14 + 40)
        Marshal.StructureToPtr(stFileHead, header, False)
        Marshal.Copy(header, data, 0, data.Length)
        writer.Write(data)
        data = New Byte(39) {}
        Marshal.StructureToPtr(stHead, header, False)
        Marshal.Copy(header, data, 0, data.Length)
        writer.Write(data)

        ' Reads width * height * 3 bytes from m_pFrameBuffer, so the buffer must hold at least
        ' that many. Each row of width * 3 bytes is written padded to the stride.
        data = New Byte((stride * frameHead.iHeight) - 1) {}
        For row As Integer = 0 To frameHead.iHeight - 1
            ' Source rows are packed at width * 3 bytes, while destination rows start at multiples
            ' of the stride; the padding bytes stay zero from the new array.
            Marshal.Copy(m_pFrameBuffer + row * frameHead.iWidth * 3, data, row * stride, frameHead.iWidth * 3)
        Next
        writer.Write(data)
        Marshal.FreeHGlobal(header)
        ' Rewinding makes Image.FromStream decode from the "BM" header; GDI+ needs the stream left
        ' open while the image is in use.
        stream.Position = 0
        Return Image.FromStream(stream)
    End Function



    ''' <summary>
    ''' Copies both ICamRectStructure regions into SDK rectangles. Both frame-info arguments must
    ''' hold boxed tSdkFrameHead values, or the CType unboxing throws InvalidCastException.
    ''' </summary>
    Public Function CNICamFlatFieldingCorrectSetParameter(pDarkFieldingImage As IntPtr, ByRef pDarkFieldingFrInfo As Object, pLightFieldingImage As IntPtr, ByRef pLightFieldingFrInfo As Object, pRefRegion As ICamRectStructure, pActRegion As ICamRectStructure) As Integer
        Dim ret As Integer
        Dim refRegion As New ClsChinaVision.tSdkRect
        Dim actRegion As New ClsChinaVision.tSdkRect
        refRegion.iLeft = pRefRegion.Left
        refRegion.iTop = pRefRegion.Top
        refRegion.iWidth = pRefRegion.Width
        refRegion.iHeight = pRefRegion.Height
        actRegion.iLeft = pActRegion.Left
        actRegion.iTop = pActRegion.Top
        actRegion.iWidth = pActRegion.Width
        actRegion.iHeight = pActRegion.Height
        ret = ClsChinaVision.CameraFlatFieldingCorrectSetParameterEx(CNICamHandle, pDarkFieldingImage, CType(pDarkFieldingFrInfo, ClsChinaVision.tSdkFrameHead), pLightFieldingImage, CType(pLightFieldingFrInfo, ClsChinaVision.tSdkFrameHead), refRegion, actRegion)
        Return ret
    End Function


    Public Function CNICamFlatFieldingCorrectSaveParameterToFile(pszFileName As String) As Integer
        Dim ret As Integer
        ret = ClsChinaVision.CameraFlatFieldingCorrectSaveParameterToFile(CNICamHandle, pszFileName)
        Return ret
    End Function

    Public Function CNICamFlatFieldingCorrectLoadParameterFromFile(pszFileName As String) As Integer
        Dim ret As Integer
        ret = ClsChinaVision.CameraFlatFieldingCorrectLoadParameterFromFile(CNICamHandle, pszFileName)
        Return ret
    End Function


    ''' <summary>
    ''' Runs for each frame the SDK delivers. It copies the frame into a new unmanaged buffer, tags
    ''' it with time, size and the SDK frame ID, and enqueues it under m_GetImageBufferObj. Whoever
    ''' later dequeues an item owns FrameRawBuf and must free it.
    ''' </summary>
    Private Function CNICamFrameCallback(ByVal Grabber As IntPtr, ByVal Phase As Integer, ByVal pFrameBuffer As IntPtr, ByRef pFrameHead As ClsChinaVision.tSdkFrameHead, ByVal Context As IntPtr) As Integer
        ' The rate stopwatch is created lazily on the first frame, so the first window starts at
        ' the first callback.
        If (m_FrameRateWatch Is Nothing) Then
            m_FrameRateWatch = New Stopwatch()
            m_FrameRateWatch.Start()
        End If
        Dim item As New ICamFrameInfoStructure
        Dim frameID As UInteger
        Dim ret As Integer

        Dim sw1 As New Stopwatch()
        sw1.Start()
        ' FrameTime is the callback's entry time, not a capture time reported by the SDK.
        item.FrameTime = Now
        item.FrameInfo = pFrameHead
        item.FramePixelType = pFrameHead.uiMediaType
        item.FrameLen = pFrameHead.uBytes
        item.FrameWidth = pFrameHead.iWidth
        item.FrameHeight = pFrameHead.iHeight
        item.FrameRawBuf = Marshal.AllocHGlobal(pFrameHead.uBytes)
        ClsUtility.IntPtrToIntPtr(pFrameBuffer, item.FrameRawBuf, pFrameHead.uBytes, 4)
        ret = ClsChinaVision.CameraGetFrameID(CNICamHandle, frameID)
        item.FrameID = frameID
        SyncLock m_GetImageBufferObj
            ' The check runs before enqueueing: with ICamGetBuff at 5, a sixth queued frame causes
            ' the oldest to be dropped, its buffer freed and m_ICamDiscarded incremented, so the
            ' queue holds at most ICamGetBuff + 1 items.
            If (m_FrameInfoCQ.Count > ModMain.G_Config.ICamGetBuff) Then
                Dim discardedFrame As New ICamFrameInfoStructure
                If (m_FrameInfoCQ.TryDequeue(discardedFrame)) Then
                    m_ICamDiscarded += 1
                    Marshal.FreeHGlobal(discardedFrame.FrameRawBuf)
                End If
            End If
            m_FrameInfoCQ.Enqueue(item)
        End SyncLock
        sw1.Stop()

        ' m_FrameRateCount counts frames in the current window of about one second and is reset when
        ' m_FrameRateWatch passes 1000 ms.
        m_FrameRateCount += 1

        ' A window is closed only inside a callback, so while no frames arrive the count is not
        ' reset.
        If m_FrameRateWatch.ElapsedMilliseconds > 1000 Then
            m_FrameRateWatch.Restart()
            Dim framesPerSecondText As String = CStr(m_FrameRateCount)
            m_FrameRateCount = 0
        End If

        ' The callback always reports 0 to the SDK, whatever happened above.
        Return 0
    End Function


End Class
