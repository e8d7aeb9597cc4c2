' Builds the camera-feature control. Init resets the lookup dictionaries and the UI. InitTrees
' turns the camera's root feature categories into tree nodes, each backed by a hidden scrolling
' panel of feature controls. InitDeviceInfo rebuilds the aid tabs and reads the current feature
' values. Init must run first, because the later methods add to the dictionaries it creates, and
' InitFavorites needs m_FeatureNode already filled by InitFeatures. Option Compare Text makes the
' string comparisons here case-insensitive, such as the feature-name Select Case and the XML
' attribute match, but Dictionary keys still use their default comparer.
Option Compare Text

Imports System.ComponentModel
Imports GSXml
Imports SysAid
Imports System.Xml.XPath

Partial Public Class CtlICamFeatures
    Inherits System.Windows.Forms.UserControl

#Region "Attributes"

    ''' <summary>
    ''' The worker is created only in Init, so IsBusy throws until Init has run. It is set up to
    ''' accept cancellation.
    ''' </summary>
    Private WithEvents m_BWGetFeatureValue As BackgroundWorker

#End Region

#Region "Properties"
    Public Property DeviceInfo() As ClsDBDevices.DBDeviceInfo
        Get
            Return m_DeviceInfo
        End Get
        Set(value As ClsDBDevices.DBDeviceInfo)
            m_DeviceInfo = value
        End Set
    End Property

    Public Property IsConnected() As Boolean
        Get
            Return Me.m_IsConnected
        End Get
        Set(ByVal value As Boolean)
            Me.m_IsConnected = value
        End Set
    End Property

    Public ReadOnly Property IsBusy() As Boolean
        Get
            Return m_BWGetFeatureValue.IsBusy
        End Get
    End Property

    ''' <summary>
    ''' The value passes straight through to the ICam object, so DeviceInfo and its ICam must be set
    ''' before either accessor is used.
    ''' </summary>
    Public Property TriggerMode As Integer
        Get
            Return m_DeviceInfo.ICam.TriggerMode
        End Get
        Set(ByVal value As Integer)
            m_DeviceInfo.ICam.TriggerMode = value
        End Set
    End Property
    Public ReadOnly Property TriggerSource As Integer
        Get
            Dim stEnumValue As New ClsMvCamCtrl.MVCC_ENUMVALUE
            ' A return code of 0 means the read succeeded. Any other code gives -1, so callers can
            ' tell a failed read from a real source index such as 0.
            Dim nRet As Integer = m_DeviceInfo.ICam.GetEnumValue("TriggerSource", stEnumValue)
            If nRet = 0 Then
                Return CInt(stEnumValue.nCurValue)
            Else
                Return -1
            End If
        End Get
    End Property
#End Region

#Region "公开方法"
    Public Sub Init()
        m_InitializationCompleted = False

        m_BWGetFeatureValue = New BackgroundWorker
        m_BWGetFeatureValue.WorkerSupportsCancellation = True

        Me.LblDeviceName.Text = ""
        ' New dictionaries drop every panel and feature lookup left from a previous device. The
        ' Init methods fill them with Dictionary.Add, which throws on a duplicate key, so Init
        ' must come first.
        m_Features = New Dictionary(Of String, Panel)
        m_TreePanels = New Dictionary(Of String, Panel)
        m_LangFeature = New Dictionary(Of String, String)
        m_FeatureNode = New Dictionary(Of String, ClsICamCtrl.FeatureNode)

        PicAutoHide.Tag = False
        ' Both containers start empty. InitTrees adds panels back, and InitDeviceInfo re-adds
        ' TpAid and TpFeatureTree as needed.
        Me.ScFeature.Panel1.Controls.Clear()
        Me.TabCamFeatures.TabPages.Clear()

        Me.SetLang()
    End Sub

    Public Sub InitTrees()
        If Me.m_DeviceInfo.ICam.ICAMFeatureDoc IsNot Nothing Then
            ' m_GroupNodes is assigned only when the document has a RegisterDescription element
            ' with Group children. Otherwise it is left as it was, and GetFeatureDetailNode uses
            ' that value.
            If Me.m_DeviceInfo.ICam.ICAMFeatureDoc.ContainsNode("RegisterDescription") = True AndAlso Me.m_DeviceInfo.ICam.ICAMFeatureDoc.SelectSingleNode("RegisterDescription").ContainsNode("Group") = True Then
                m_GroupNodes = Me.m_DeviceInfo.ICam.ICAMFeatureDoc.SelectSingleNode("RegisterDescription").SelectNodes("Group")
            End If
        End If

        Me.SuspendLayout()
        ' These are four fixed roots with captions from m_LangTree. Only FeatureTree receives
        ' child nodes in this method.
        Me.TvFeatures.Nodes.Add("FeatureTree", m_LangTree("FeatureTree"))
        Me.TvFeatures.Nodes.Add("CommonFeatures", m_LangTree("CommonFeatures"))
        Me.TvFeatures.Nodes.Add("Trigger", m_LangTree("Trigger"))
        Me.TvFeatures.Nodes.Add("AdvancedFeatures", m_LangTree("AdvancedFeatures"))

        If Me.m_DeviceInfo.ICam.RootNode IsNot Nothing Then
            For Each node As ClsICamCtrl.FeatureNode In Me.m_DeviceInfo.ICam.RootNode.Features
                ' Only Beginner, Expert and Guru categories are shown. Any other visibility skips
                ' the category entirely, so its panel is never built and its features never enter
                ' m_FeatureNode.
                Select Case node.FeatureVisibility
                    Case ClsICamCtrl.FeatureVisibilityEnum.Beginner, ClsICamCtrl.FeatureVisibilityEnum.Expert, ClsICamCtrl.FeatureVisibilityEnum.Guru
                    Case Else
                        Continue For
                End Select

                Dim text As String
                ' A localised caption takes precedence. Otherwise the camera's own display name is
                ' used.
                If m_LangTree.ContainsKey(node.FeatureName) = True Then
                    text = m_LangTree(node.FeatureName)
                Else
                    text = node.FeatureDisplayName
                End If

                Dim treeNode As TreeNode = Me.TvFeatures.Nodes("FeatureTree").Nodes.Add(node.FeatureName, text)
                ' The Tag carries the FeatureNode, and InitFeatures reads it back to build the
                ' category's panel.
                treeNode.Tag = node

                InitFeatures(treeNode)
            Next

            ' This runs after the loop because favourites are resolved through m_FeatureNode. It
            ' is skipped when RootNode is Nothing.
            InitFavorites()
        End If

        Me.ResumeLayout()
    End Sub

    Private Sub InitFavorites()
        Dim pl As New Panel
        Dim node As New TreeNode(m_LangTree("Favorites"))

        ' These are the favourite rows for the logged-in user and this device. Each row's
        ' feature_name column is looked up below.
        Dim dt As DataRow() = G_ICamFeatures.ICamFavorites(G_Users.CurrentLoginUser.UserID, m_DeviceInfo.DeviceID)

        node.Name = "Favorites"
        ' Inserting at index 0 puts Favorites first under FeatureTree, ahead of the category nodes
        ' already added.
        Me.TvFeatures.Nodes("FeatureTree").Nodes.Insert(0, node)

        pl.Name = "PlFavorites"
        pl.AutoScroll = True
        pl.Dock = DockStyle.Fill
        ' As with the category panels, the Tag links the panel to its tree node, and the panel
        ' starts hidden.
        pl.Tag = node
        pl.Visible = False
        m_TreePanels.Add(pl.Name, pl)
        Me.ScFeature.Panel1.Controls.Add(pl)

        For Each row As DataRow In dt
            Dim featureName As String = CStr(row("feature_name"))
            ' A favourite naming a feature that was filtered out, skipped or absent from this
            ' camera is silently dropped.
            If m_FeatureNode.ContainsKey(featureName) Then
                AddFeature(pl, m_FeatureNode(featureName))
            End If
        Next
    End Sub

    Private Sub InitFeatures(ByVal node As TreeNode)
        Dim feature As ClsICamCtrl.FeatureNode = CType(node.Tag, ClsICamCtrl.FeatureNode)
        ' A category whose Features list is Nothing gets no panel and no tree-panel entry.
        If feature.Features IsNot Nothing Then
            Dim pl As New Panel
            ' The panel name is "Pl" plus the node name; for example, category
            ' "AcquisitionControl" gives "PlAcquisitionControl". Two categories with the same name
            ' would make m_TreePanels.Add throw.
            pl.Name = "Pl" & node.Name
            pl.AutoScroll = True
            pl.Dock = DockStyle.Fill
            pl.Tag = node
            pl.Visible = False
            m_TreePanels.Add(pl.Name, pl)

            For Each node0 As ClsICamCtrl.FeatureNode In feature.Features
                ' These three device identity strings are never given controls. The match ignores
                ' case under Option Compare Text.
                Select Case node0.FeatureName
                    Case "DeviceVendorName"

                    Case "DeviceModelName"

                    Case "DeviceManufacturerInfo"

                    Case Else
                        AddFeature(pl, node0)

                        ' The first category that lists a feature name keeps the lookup entry. A
                        ' later duplicate still gets a control on its own panel.
                        If m_FeatureNode.ContainsKey(node0.FeatureName) = False Then
                            m_FeatureNode.Add(node0.FeatureName, node0)
                        End If
                End Select
            Next
            Me.ScFeature.Panel1.Controls.Add(pl)
        End If
    End Sub

    Public Sub InitDeviceInfo()
        Dim timings As New Dictionary(Of String, Long)
        Dim sw As New System.Diagnostics.Stopwatch
        sw.Start()

        ' The tab control is hidden while it is rebuilt and shown again at the end, whichever
        ' branch runs.
        Me.TabAids.Visible = False
        If m_CtlAids IsNot Nothing Then
            For Each oldAid As CtlAid In m_CtlAids.Values
                ' Handlers are detached before the old controls are disposed, so discarded CtlAid
                ' instances no longer call into this control.
                RemoveHandler oldAid.AidSetUpEvent, AddressOf Me.CtlAid_AidSetUpEvent
            Next
        End If
        ' Pages are copied to a list first, because disposing a control removes it from its
        ' parent's collection and would change that collection during iteration.
        Dim oldPages As New List(Of Control)
        For Each oldPage As Control In Me.TabAids.Controls
            oldPages.Add(oldPage)
        Next
        Me.TabAids.Controls.Clear()
        For Each oldPage As Control In oldPages
            oldPage.Dispose()
        Next
        m_CtlAids = New Dictionary(Of String, CtlAid)

        If Me.m_DeviceInfo IsNot Nothing Then
            If Me.m_DeviceInfo.Aids.Count > 0 Then
                If Me.TabCamFeatures.Controls.Contains(Me.TpAid) = False Then
                    Me.TabCamFeatures.TabPages.Add(Me.TpAid)
                End If
                For Each aid As ClsDBAids.DBAidInfo In Me.m_DeviceInfo.Aids
                    ' Tabs are keyed by MAC, so aids sharing a MAC get a single tab and a single
                    ' m_CtlAids entry.
                    If Me.TabAids.TabPages.ContainsKey("Tp" & aid.AidMAC) = False Then
                        Dim ctlAid As New SysAid.CtlAid
                        ctlAid.Dock = DockStyle.Fill
                        ctlAid.IP = aid.AidIP
                        ctlAid.MAC = aid.AidMAC
                        ctlAid.Name = "CtlAid" & aid.AidMAC
                        ctlAid.Init(ModMain.G_LangWK)
                        ctlAid.SetLang()
                        AddHandler ctlAid.AidSetUpEvent, AddressOf Me.CtlAid_AidSetUpEvent

                        Me.TabAids.TabPages.Add("Tp" & aid.AidMAC, aid.AidName)
                        Me.TabAids.TabPages("Tp" & aid.AidMAC).Controls.Add(ctlAid)
                        m_CtlAids.Add(aid.AidMAC, ctlAid)
                    End If
                Next
                timings.Add("InitAids", sw.ElapsedMilliseconds)
                sw.Restart()
            Else
                If Me.TabCamFeatures.Controls.Contains(Me.TpAid) = True Then
                    Me.TabCamFeatures.TabPages.Remove(Me.TpAid)
                End If
            End If
            ' Only ICAM and CNICAM devices read feature values and show the feature tree tab.
            ' Every other case removes that tab.
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM OrElse m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                Dim stStringValue As New ClsMvCamCtrl.MVCC_STRINGVALUE
                Dim deviceModelName As String = ""
                If Me.m_DeviceInfo.ICam Is Nothing = False Then
                    If Me.m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM Then
                        ' Only ICAM reads the model name. A non-zero return code is logged in hex
                        ' and otherwise ignored.
                        Dim nRet As Integer = Me.m_DeviceInfo.ICam.GetStringValue("DeviceModelName", stStringValue)
                        If nRet = 0 Then
                            deviceModelName = stStringValue.chCurValue
                        Else
                            ModMain.G_Log.WriteLog(System.Reflection.MethodBase.GetCurrentMethod.Name & " fail,GetStringValue-key=DeviceModelName,nRet=" & Hex(nRet))
                        End If
                    End If
                    ' The label and the value read both need a non-null ICam. With no camera
                    ' object, the label keeps whatever Init set.
                    LblDeviceName.Text = Me.m_DeviceInfo.DeviceName & "(" & Me.m_DeviceInfo.ICam.DeviceSerialNumber & ")"
                    Me.GetAllFeatureValue(True)
                End If
                timings.Add("GetAllFeatureValue", sw.ElapsedMilliseconds)
                sw.Restart()

                If Me.TabCamFeatures.Controls.Contains(Me.TpFeatureTree) = False Then
                    ' Docking is detached while the page is attached and restored once it is in
                    ' place.
                    Me.ScTree.Dock = DockStyle.None
                    Me.TabCamFeatures.TabPages.Add(Me.TpFeatureTree)
                    Me.ScTree.Dock = DockStyle.Fill
                End If
            Else
                If Me.TabCamFeatures.Controls.Contains(Me.TpFeatureTree) = True Then
                    Me.TabCamFeatures.TabPages.Remove(Me.TpFeatureTree)
                End If
            End If
        Else
            If Me.TabCamFeatures.Controls.Contains(Me.TpFeatureTree) = True Then
                Me.TabCamFeatures.TabPages.Remove(Me.TpFeatureTree)
            End If
        End If
        Me.TabAids.Visible = True
        sw.Stop()
    End Sub

    ''' <summary>
    ''' Returns the first XML element whose Name attribute matches the feature, searching each
    ''' top-level Group's direct children and then the children of its nested Groups. For example,
    ''' Group &gt; Group &gt; element Name="TriggerMode" is found in the second loop. Deeper nesting
    ''' is not searched, and the result is Nothing when m_GroupNodes is unset or nothing matches.
    ''' </summary>
    Private Function GetFeatureDetailNode(ByVal feature As ClsICamCtrl.FeatureNode) As ClsXmlNode
        If m_GroupNodes IsNot Nothing Then
            For Each group As ClsXmlNode In m_GroupNodes.Nodes
                For Each child As ClsXmlNode In group.ChildNodes
                    ' Under Option Compare Text this comparison ignores case, so "triggermode"
                    ' matches "TriggerMode".
                    If child.ContainsAttribute("Name") AndAlso child.Attributes("Name") = feature.FeatureName Then
                        Return child
                    End If
                Next
                Dim subGroup As ClsXmlNodeList = group.SelectNodes("Group")
                For Each subG As ClsXmlNode In subGroup.Nodes
                    For Each child As ClsXmlNode In subG.ChildNodes
                        If child.ContainsAttribute("Name") AndAlso child.Attributes("Name") = feature.FeatureName Then
                            Return child
                        End If
                    Next
                Next
            Next
        End If
        Return Nothing
    End Function

#End Region

End Class
