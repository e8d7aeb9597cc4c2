' Provides a side menu control that stacks a fixed set of numbered buttons and switches which
' child panel is shown: the monitor-point tree, PTZ, image color, system menus, user menus or the
' about label. Init must run first. It tags each button with its position, builds the
' index-to-button map and makes the first selection. After that, SetMenuTitle moves the buttons up
' to the clicked one into the title panel and the rest back into the menu panel, brings the
' matching panel to the front and raises ButtonClickedEvent. Events from the child controls are
' re-raised unchanged or mapped onto ButtonClickEnum. Selection state such as the device, play
' handle and delay is passed down to the children. With Option Compare Text, every string
' comparison here, including button names and user names, ignores case.
Option Compare Text

Imports GSLang

Public Class CtlMenus

#Region "Event"

    Public Event SavePointsDevicesEvent()

    ''' <summary>
    ''' ButtonClickedEvent事件
    ''' </summary>
    ''' <param name="button">返回单击的按钮类型</param>
    ''' <remarks></remarks>
    Public Event ButtonClickedEvent(ByVal button As ButtonClickEnum)

    ''' <summary>
    ''' DeviceSelectedEvent事件-在设备树中单击选择某个设备点时触发
    ''' </summary>
    ''' <param name="devInfo">返回被选中的设备信息</param>
    ''' <remarks></remarks>
    Public Event DeviceSelectedEvent(ByVal devInfo As ClsDBDevices.DBDeviceInfo)

    ''' <summary>
    ''' DeviceDisconnectedEvent事件,监控区设备连接断开时触发
    ''' </summary>
    ''' <param name="devInfo">返回断开连接的设备信息</param>
    ''' <param name="playHandle">返回断开设备监控窗口元素索引id</param>
    ''' <remarks></remarks>
    Public Event DeviceDisconnectedEvent(ByVal devInfo As ClsDBDevices.DBDeviceInfo, ByVal playHandle As Integer)


    ''' <summary>
    ''' DeviceInfoClickEvent事件-在主预览的设备名称上单击时触发,返回设备信息
    ''' </summary>
    ''' <param name="devInfo">设备信息</param>
    ''' <remarks></remarks>
    Public Event DeviceInfoClickEvent(ByVal devInfo As ClsDBDevices.DBDeviceInfo)

    ''' <summary>
    ''' RealPreviewEvent事件-实时预览时触发
    ''' </summary>
    ''' <param name="devInfo">返回当前设备信息</param>
    ''' <param name="streamType">返回当前码流类型</param>
    ''' <remarks></remarks>
    Public Event RealPreviewEvent(ByVal devInfo As ClsDBDevices.DBDeviceInfo, ByVal streamType As Integer)

    ''' <summary>
    ''' 延时预览事件
    ''' </summary>
    ''' <param name="devInfo">DBDeviceInfo,返回当前设备信息</param>
    ''' <param name="streamType">streamType,返回现在码流类型,主码流/子码流/编码流/传播码流</param>
    ''' <param name="delayTime">delayTime,返回延时预览时间,单位秒</param>
    ''' <remarks>仅在该设备的视频连接状态为正常时触发,连接断开/连接失败不触发;自子窗口延时到指定时间之后,循环触发</remarks>
    Public Event DelayPreviewEvent(ByVal devInfo As ClsDBDevices.DBDeviceInfo, ByVal streamType As Integer, ByVal delayTime As Integer)

    ''' <summary>
    ''' PTZPresetEvent事件-触发后执行PTZ预设(预置位)操作
    ''' </summary>
    ''' <param name="presetIndex">预设索引序号</param>
    ''' <param name="presetAction">预设操作枚举,设置/使用</param>
    ''' <remarks></remarks>
    Public Event PTZPresetEvent(ByVal presetIndex As Integer, ByVal presetAction As CtlPTZ.PresetActionEnum)

    ''' <summary>
    ''' PTZCustomPresetEvent事件
    ''' </summary>
    ''' <param name="presetIndex">预设索引序号</param>
    ''' <remarks></remarks>
    Public Event PTZCustomPresetEvent(ByVal presetIndex As Integer)

    ''' <summary>
    ''' PTZControlEvent事件-PTZ控制时触发
    ''' </summary>
    ''' <param name="ptzCmd">ptz控制方向枚举</param>
    ''' <param name="ptzStop">ptz停止运动标识--false停止,true转动</param>
    ''' <param name="ptzSpeed">ptz预设速度</param>
    ''' <remarks></remarks>
    Public Event PTZControlEvent(ByVal ptzCmd As CtlPTZ.PTZCmdEnum, ByVal ptzStop As Boolean, ByVal ptzSpeed As Integer)

    ''' <summary>
    ''' CPUUsageChanged事件
    ''' </summary>
    ''' <param name="rate">当前资源使用率</param>
    ''' <remarks></remarks>
    Public Event CPUUsageChanged(ByVal rate As Single)

    ''' <summary>
    ''' FreeDiskSizeAlertEvent事件
    ''' </summary>
    ''' <param name="size">剩余空间大小,单位MB</param>
    ''' <remarks></remarks>
    Public Event FreeDiskSizeAlertEvent(ByVal size As Int64)

#End Region

    ''' <summary>
    ''' Maps each button's Tag index to the button. It is filled only by Init and stays Nothing
    ''' before that, which makes SetMenuTitle return right after storing the selected menu.
    ''' </summary>
    Dim m_Buttons As Dictionary(Of Integer, Button)
    ''' <summary>
    ''' The button whose selection was last applied; clicking the same button again is ignored so
    ''' the layout is not redone and no event is raised.
    ''' </summary>
    Dim m_LastClickedButton As Button


#Region "Property"

    Public ReadOnly Property PreSelectedDevice As ClsDBDevices.DBDeviceInfo
        Get
            ' Passes the child tree's value straight through; this control keeps no copy.
            Return CtlMonitorPoints1.PreSelectedDevice
        End Get

    End Property
    ''' <summary>
    ''' SelectedDevice属性
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SelectedDevice As ClsDBDevices.DBDeviceInfo
        Get
            ' Each read refreshes the three cached fields from the child's selection; if the child
            ' has no selection, the fields keep their previous values.
            If CtlMonitorPoints1.SelectedDevice IsNot Nothing Then
                SelectedDeviceName = CtlMonitorPoints1.SelectedDevice.DeviceName
                SelectedDeviceChannel = CtlMonitorPoints1.SelectedDevice.Channel
                SelectedDeviceUserName = CtlMonitorPoints1.SelectedDevice.UserName
            End If
            Return CtlMonitorPoints1.SelectedDevice
        End Get
        Set(value As ClsDBDevices.DBDeviceInfo)
            ' A Nothing value clears the child's selection but leaves the cached name, channel and
            ' user name from the last device.
            If value IsNot Nothing Then
                SelectedDeviceName = value.DeviceName
                SelectedDeviceChannel = value.Channel
                SelectedDeviceUserName = value.UserName
            End If
            CtlMonitorPoints1.SelectedDevice = value
        End Set
    End Property


    ''' <summary>
    ''' Plain cache, written by the SelectedDevice getter and setter and freely settable by callers,
    ''' so it can differ from the child's current selection.
    ''' </summary>
    Public Property SelectedDeviceName As String

    Public Property SelectedDeviceChannel As Integer
    Public Property SelectedDeviceUserName As String

    ''' <summary>
    ''' SelectedMonitorDevice属性
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SelectedMonitorDevice As ClsDBDevices.DBDeviceInfo
        Set(value As ClsDBDevices.DBDeviceInfo)
            CtlMonitorPoints1.SelectedMonitorDevice = value
            ' PTZ is bound to the device login only for an IPC with a login ID of zero or more;
            ' any other case, including Nothing, sets LoginID to -1. Init runs in both branches so
            ' the PTZ panel always reflects the new binding.
            If value IsNot Nothing AndAlso value.DeviceType = ClsDBDevices.DeviceTypeEnum.IPC AndAlso value.LoginID >= 0 Then
                CtlPTZ1.LoginID = value.LoginID
                CtlPTZ1.Init()
            Else
                CtlPTZ1.LoginID = -1
                CtlPTZ1.Init()
            End If
        End Set
        Get
            Return CtlMonitorPoints1.SelectedMonitorDevice
        End Get
    End Property

    ''' <summary>
    ''' SelectedMonitorPlayHandle属性
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SelectedMonitorPlayHandle As Integer
        Set(value As Integer)
            ' The same play handle also goes to the image color control, which then reads that
            ' stream's current video effect so its settings match the newly selected window.
            CtlMonitorPoints1.SelectedMonitorPlayHandle = value
            CtlImageColor1.PlayHandle = value
            CtlImageColor1.GetVideoEffect()
        End Set
        Get
            Return CtlMonitorPoints1.SelectedMonitorPlayHandle
        End Get
    End Property


    ''' <summary>
    ''' SelectedMonitorStreamType属性
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property SelectedMonitorStreamType As Integer
        Get
            ' Read straight from the child tree.
            Return CtlMonitorPoints1.SelectedMonitorStreamType
        End Get
    End Property

    ''' <summary>
    ''' SelectedMonitorDelayTime属性,返回在线视频延时多少秒未预览的时间值，返回负值时该视频已预览
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property SelectedMonitorDelayTime As Integer
        Get
            ' Read straight from the child tree; per the summary, a negative value means the video
            ' has already been previewed.
            Return CtlMonitorPoints1.SelectedMonitorDelayTime
        End Get
    End Property
#End Region


    Public Sub New()

        ' 此调用是设计器所必需的。
        Dim watch As New Stopwatch
        ' Times only InitializeComponent and writes the elapsed milliseconds to G_Log when a
        ' logger exists.
        watch.Start()

        InitializeComponent()

        watch.Stop()
        If G_Log IsNot Nothing Then G_Log.WriteLog(Me.Name & ".InitializeComponent elapsed:" & watch.ElapsedMilliseconds & "ms")
        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub

    ''' <summary>
    ''' Values count up from None = -1, so MonitorPoints = 0, PTZ = 3, ImageColor = 4, ImageTool =
    ''' 5, System = 6, PlayBack = 7. These numbers are independent of the button Tag indexes
    ''' assigned in Init.
    ''' </summary>
    Public Enum ButtonClickEnum
        None = -1
        MonitorPoints                           '主预览
        SystemMenus_MonitorPoints               '从系统菜单栏跳转到主预览界面
        SystemMenus_ClientConfig                '从系统菜单栏跳转到系统设置界面
        PTZ                                     '云台
        ImageColor                              '图像颜色(cms)
        ImageTool                               '图像工具
        System                                  '系统设置
        PlayBack                                '录像回放
        Advanced                                '高级
        DeviceConfig                            '设备配置
        DeviceSearch
        UserManager                             '用户管理
        UserMenus_UserList                      '从用户菜单跳转到用户管理界面
        UserMenus_UserAdd                       '从用户菜单跳转到用户管理界面
        UserMenus_UserUpdate                    '从用户菜单跳转到用户管理界面
        UserMenus_UserDelete                    '从用户菜单跳转到用户管理界面

        LogOff                                  '注销
        About                                   '帮助
        SignOut                                 '退出
        StoragePlan
        ''' <summary>
        ''' It aliases MonitorPoints (both are 0), so a listener cannot tell the two apart and any
        ''' Case on one also matches the other.
        ''' </summary>
        MonitorPointsConfig = MonitorPoints     '主预览中选中设备的配置
    End Enum

    Dim m_SelectedMenu As ButtonClickEnum
    ''' <summary>
    ''' Setting this goes through SetMenuTitle, so it switches panels and raises ButtonClickedEvent
    ''' just like a click. Values without a case here (LogOff, SignOut, DeviceSearch, submenu
    ''' values) change nothing, not even the stored selection.
    ''' </summary>
    Public Property SelectedMenu As ButtonClickEnum
        Get
            Return m_SelectedMenu
        End Get
        Set(ByVal value As ButtonClickEnum)
            Select Case value
                Case ButtonClickEnum.MonitorPoints              '监控点
                    SetMenuTitle(value, BtnMonitorPoints)
                Case ButtonClickEnum.PTZ                        '云台
                    SetMenuTitle(value, BtnPTZ)
                Case ButtonClickEnum.ImageColor                 '图像颜色(cms)
                    SetMenuTitle(value, BtnPicColor)
                Case ButtonClickEnum.System                     '系统设置
                    SetMenuTitle(value, BtnSystem)
                Case ButtonClickEnum.Advanced                   '高级
                    SetMenuTitle(value, BtnAdvanced)
                Case ButtonClickEnum.ImageTool                  '图像工具
                    SetMenuTitle(value, BtnImageTool)
                Case ButtonClickEnum.PlayBack                   '录像回放
                    SetMenuTitle(value, BtnPlayBack)
                Case ButtonClickEnum.DeviceConfig               '设备配置
                    SetMenuTitle(value, BtnDeviceConfig)
                Case ButtonClickEnum.UserManager                '用户管理
                    SetMenuTitle(value, BtnUserManager)
                Case ButtonClickEnum.About                      '帮助
                    SetMenuTitle(value, BtnAbout)
            End Select
        End Set
    End Property

    Public Sub SetStreamDealy(ByVal streamType As Integer, delayTime As Integer)
        ' Sends the stream type and delay to the tree, and the delay alone to the PTZ control, so
        ' both see the same value.
        CtlMonitorPoints1.SetStreamDealy(streamType, delayTime)
        CtlPTZ1.SelectedMonitorDelayTime = delayTime
    End Sub

    ''' <summary>
    ''' Init方法-初始化
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Init()

        ' Tags run 0 to 11 in this call order (MonitorPoints 0, PTZ 1, PicColor 2, PlayBack 3 …
        ' SignOut 11). That order, not the designer order, decides which buttons SetMenuTitle puts
        ' above or below the clicked one.
        Dim BtnIndex As Integer = 0
        SetButtonIndex(BtnMonitorPoints, BtnIndex)
        SetButtonIndex(BtnPTZ, BtnIndex)
        SetButtonIndex(BtnPicColor, BtnIndex)
        SetButtonIndex(BtnPlayBack, BtnIndex)
        SetButtonIndex(BtnImageTool, BtnIndex)
        SetButtonIndex(BtnDeviceConfig, BtnIndex)
        SetButtonIndex(BtnSystem, BtnIndex)

        SetButtonIndex(BtnUserManager, BtnIndex)

        SetButtonIndex(BtnAdvanced, BtnIndex)
        SetButtonIndex(BtnAbout, BtnIndex)
        SetButtonIndex(BtnLogOff, BtnIndex)
        SetButtonIndex(BtnSignOut, BtnIndex)

        ' Every control in PlMenus is cast to Button and keyed by its Tag, so PlMenus must hold
        ' only these tagged buttons. All of them must still be there so that keys 0 to Count-1 are
        ' contiguous for SetMenuTitle; a duplicate Tag makes Add throw.
        m_Buttons = New Dictionary(Of Integer, Button)
        For Each btn As Button In PlMenus.Controls
            m_Buttons.Add(CInt(btn.Tag), btn)
        Next
        ' The device config button is only ever made visible here, and only when the logged-in
        ' user name matches the super user's name, ignoring case.
        If G_Users.CurrentLoginUser.Username = G_SuperUser.Username Then BtnDeviceConfig.Visible = True

        ' On the first Init, m_LastClickedButton is Nothing, so this selection is applied in full
        ' and raises ButtonClickedEvent(MonitorPoints) during Init.
        SetMenuTitle(ButtonClickEnum.MonitorPoints, BtnMonitorPoints)

        ' 监控点
        CtlMonitorPoints1.Init()
        ' 云台
        CtlPTZ1.InitCustomPresets()
    End Sub

    Private Sub SetButtonIndex(ByRef btn As Button, ByRef index As Integer)
        ' The counter is ByRef, so each call stamps the current number and advances the caller's
        ' variable, giving consecutive tags.
        btn.Tag = index
        index += 1
    End Sub

    ''' <summary>
    ''' StartTimer方法--开启CPU使用率查询和时间显示
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function StartTimer() As Boolean

        ' Returns whatever the date/CPU child reports for starting its timer.
        Return CtlDateTimeCPU1.StartTimer()

    End Function

    ''' <summary>
    ''' StopTimer方法—停止CPU使用率 和时间刷新
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function StopTimer() As Boolean

        ' Returns whatever the date/CPU child reports for stopping its timer.
        Return CtlDateTimeCPU1.StopTimer()

    End Function

    ''' <summary>
    ''' CloseMonitor方法
    ''' </summary>
    ''' <param name="index">索引序号</param>
    ''' <param name="devInfo">设备信息</param>
    ''' <remarks></remarks>
    Public Sub CloseMonitor(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)


        ' Forwards the window index and device to the tree, which owns the open monitors.
        CtlMonitorPoints1.CloseMonitor(index, devInfo)

    End Sub


    ''' <summary>
    ''' InitMonitorPoints方法-初始化树
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub InitMonitorPoints()

        ' Re-initialises the device tree without touching the buttons or the PTZ presets, unlike
        ' Init.
        CtlMonitorPoints1.Init()

    End Sub

    ''' <summary>
    ''' InitCustomPresets方法--初始化云台自定ze预设
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub InitCustomPresets()

        ' Re-initialises only the PTZ custom presets, the same call Init makes last.
        CtlPTZ1.InitCustomPresets()

    End Sub


    Private Sub BtnPTZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPTZ.Click

        ' The sender is passed as the button so SetMenuTitle can read its text and Tag.
        SetMenuTitle(ButtonClickEnum.PTZ, TryCast(sender, Button))

    End Sub

    ''' <summary>
    ''' 设置菜单标题
    ''' </summary>
    ''' <param name="button"></param>
    ''' <param name="Btn"></param>
    ''' <remarks></remarks>
    Private Sub SetMenuTitle(ByVal button As ButtonClickEnum, ByVal Btn As Button)
        ' The title text is read before the early exits, so Btn must not be Nothing even before
        ' Init has run.
        Dim menuTitle As String = Btn.Text
        ' The selection is stored before the checks below, so SelectedMenu reports it even when
        ' nothing else happens.
        m_SelectedMenu = button

        If m_Buttons Is Nothing Then Exit Sub
        If m_LastClickedButton IsNot Nothing Then
            ' A repeat click on the current button exits here, with no layout change and no
            ' ButtonClickedEvent.
            If Btn.Name = m_LastClickedButton.Name Then Exit Sub
        End If
        m_LastClickedButton = Btn

        LblMenuTitle.Text = menuTitle
        ' Suspends layout so the many parent moves below are laid out once at ResumeLayout instead
        ' of after each move.
        Me.SuspendLayout()
        ' Adding a control to another panel's Controls detaches it from its old parent, so buttons
        ' 0 to Tag end up in the title panel. Example: clicking PlayBack (Tag 3) moves buttons 0,
        ' 1, 2 and 3 there.
        For i As Integer = 0 To CInt(Btn.Tag) Step 1
            If PlMenuTitle.Controls.Contains(m_Buttons(i)) = False Then
                PlMenuTitle.Controls.Add(m_Buttons(i))
                m_Buttons(i).SendToBack()
            End If

        Next
        ' Runs from the highest tag down to just past the clicked one, returning those buttons to
        ' PlMenus. Example: after PlayBack, clicking MonitorPoints (Tag 0) sends buttons 11 down
        ' to 1 back, leaving only button 0 in the title.
        For i As Integer = m_Buttons.Count - 1 To CInt(Btn.Tag) + 1 Step -1
            If PlMenus.Controls.Contains(m_Buttons(i)) = False Then
                PlMenus.Controls.Add(m_Buttons(i))
                m_Buttons(i).BringToFront()
            End If
        Next


        ' MonitorPoints, PlayBack and DeviceConfig share the tree panel. ImageTool and Advanced
        ' have no case, so whichever panel was in front before stays visible.
        Select Case button
            Case ButtonClickEnum.MonitorPoints, ButtonClickEnum.PlayBack, ButtonClickEnum.DeviceConfig
                CtlMonitorPoints1.BringToFront()
            Case ButtonClickEnum.System
                CtlSystemMenus1.BringToFront()
            Case ButtonClickEnum.PTZ
                CtlPTZ1.BringToFront()
            Case ButtonClickEnum.ImageColor
                CtlImageColor1.BringToFront()
            Case ButtonClickEnum.UserManager
                CtlUserMenus1.BringToFront()
            Case ButtonClickEnum.About
                LblAbout.BringToFront()
        End Select

        Me.ResumeLayout()

        ' Raised only after the layout has resumed, so handlers see the final arrangement.
        RaiseEvent ButtonClickedEvent(button)
    End Sub

    Private Sub BtnPicColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPicColor.Click

        SetMenuTitle(ButtonClickEnum.ImageColor, TryCast(sender, Button))

    End Sub

    Private Sub BtnSystem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSystem.Click

        SetMenuTitle(ButtonClickEnum.System, TryCast(sender, Button))

    End Sub

    Private Sub BtnAdvanced_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAdvanced.Click

        SetMenuTitle(ButtonClickEnum.Advanced, TryCast(sender, Button))

    End Sub

    Private Sub BtnImageTool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnImageTool.Click
        ' Hides the tree's menu and stream options before switching; these settings change even if
        ' the click is then ignored as a repeat.
        CtlMonitorPoints1.ShowMenu = False
        CtlMonitorPoints1.ShowVideoStream = False
        SetMenuTitle(ButtonClickEnum.ImageTool, TryCast(sender, Button))

    End Sub

    ''' <summary>
    ''' Maps system submenu clicks onto ButtonClickEnum without changing the menu layout; any other
    ''' submenu value raises nothing.
    ''' </summary>
    Private Sub CtlSystemMenus1_SystemMenuClickedEvent(ByVal menu As CtlSystemMenus.SystemMenusClickEnum) Handles CtlSystemMenus1.SystemMenuClickedEvent
        Select Case menu
            Case CtlSystemMenus.SystemMenusClickEnum.MonitorPoints
                RaiseEvent ButtonClickedEvent(ButtonClickEnum.SystemMenus_MonitorPoints)
            Case CtlSystemMenus.SystemMenusClickEnum.ClientConfig
                RaiseEvent ButtonClickedEvent(ButtonClickEnum.SystemMenus_ClientConfig)
            Case CtlSystemMenus.SystemMenusClickEnum.DeviceSearch
                RaiseEvent ButtonClickedEvent(ButtonClickEnum.DeviceSearch)
            Case CtlSystemMenus.SystemMenusClickEnum.StoragePlan
                RaiseEvent ButtonClickedEvent(ButtonClickEnum.StoragePlan)
        End Select
    End Sub

    Private Sub BtnPlayBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPlayBack.Click
        ' PlayBack uses the tree panel without its menu and stream options, the same settings
        ' ImageTool applies.
        CtlMonitorPoints1.ShowMenu = False
        CtlMonitorPoints1.ShowVideoStream = False

        SetMenuTitle(ButtonClickEnum.PlayBack, TryCast(sender, Button))
    End Sub

    Private Sub BtnMonitorPoints_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMonitorPoints.Click
        ' Restores the tree's menu and stream options that PlayBack and ImageTool turn off.
        CtlMonitorPoints1.ShowMenu = True
        CtlMonitorPoints1.ShowVideoStream = True

        SetMenuTitle(ButtonClickEnum.MonitorPoints, TryCast(sender, Button))
    End Sub

    Private Sub CtlMonitorPoints1_DeviceSelectedEvent(ByVal devInfo As ClsDBDevices.DBDeviceInfo) Handles CtlMonitorPoints1.DeviceSelectedEvent
        ' Re-raised unchanged for the host.
        RaiseEvent DeviceSelectedEvent(devInfo)
    End Sub

    Private Sub CtlMonitorPoints1_RealPreviewEvent(ByVal devInfo As ClsDBDevices.DBDeviceInfo, ByVal streamType As Integer) Handles CtlMonitorPoints1.RealPreviewEvent
        RaiseEvent RealPreviewEvent(devInfo, streamType)
    End Sub

    Private Sub BtnDeviceConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDeviceConfig.Click


        SetMenuTitle(ButtonClickEnum.DeviceConfig, TryCast(sender, Button))

    End Sub

    Private Sub CtlPTZ1_PTZPresetEvent(ByVal presetIndex As Integer, ByVal presetAction As CtlPTZ.PresetActionEnum) Handles CtlPTZ1.PTZPresetEvent
        RaiseEvent PTZPresetEvent(presetIndex, presetAction)
    End Sub

    Private Sub CtlPTZ1_PTZCustomPresetEvent(ByVal presetIndex As Integer) Handles CtlPTZ1.PTZCustomPresetEvent
        RaiseEvent PTZCustomPresetEvent(presetIndex)
    End Sub

    Private Sub CtlPTZ1_PTZControlEvent(ByVal ptzCmd As CtlPTZ.PTZCmdEnum, ByVal ptzStop As Boolean, ByVal ptzSpeed As Integer) Handles CtlPTZ1.PTZControlEvent
        RaiseEvent PTZControlEvent(ptzCmd, ptzStop, ptzSpeed)
    End Sub


    Private Sub BtnUserManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUserManager.Click

        SetMenuTitle(ButtonClickEnum.UserManager, TryCast(sender, Button))

    End Sub

    Private Sub CtlUserMenus1_UserMenuClickedEvent(ByVal menu As CtlUserMenus.UserMenusClickEnum) Handles CtlUserMenus1.UserMenuClickedEvent
        ' Maps user submenu clicks onto ButtonClickEnum; the menu layout stays as it is, and
        ' unmatched values raise nothing.
        Select Case menu
            Case CtlUserMenus.UserMenusClickEnum.UserList
                RaiseEvent ButtonClickedEvent(ButtonClickEnum.UserMenus_UserList)
            Case CtlUserMenus.UserMenusClickEnum.UserAdd
                RaiseEvent ButtonClickedEvent(ButtonClickEnum.UserMenus_UserAdd)
            Case CtlUserMenus.UserMenusClickEnum.UserUpdate
                RaiseEvent ButtonClickedEvent(ButtonClickEnum.UserMenus_UserUpdate)
            Case CtlUserMenus.UserMenusClickEnum.UserDelete
                RaiseEvent ButtonClickedEvent(ButtonClickEnum.UserMenus_UserDelete)
        End Select
    End Sub

    Private Sub BtnLogOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLogOff.Click


        ' LogOff bypasses SetMenuTitle, so the buttons, panels and SelectedMenu stay as they were.
        RaiseEvent ButtonClickedEvent(ButtonClickEnum.LogOff)

    End Sub

    Private Sub BtnAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAbout.Click


        SetMenuTitle(ButtonClickEnum.About, TryCast(sender, Button))

    End Sub

    Private Sub CtlDateTimeCPU1_CPUUsageChanged(ByVal rate As Single) Handles CtlDateTimeCPU1.CPUUsageChanged
        ' Re-raised unchanged for the host.
        RaiseEvent CPUUsageChanged(rate)
    End Sub

    ''' <summary>
    ''' Long and Int64 are the same type, so the size passes through as is.
    ''' </summary>
    Private Sub CtlDateTimeCPU1_FreeDiskSizeAlertEvent(ByVal size As Long) Handles CtlDateTimeCPU1.FreeDiskSizeAlertEvent

        RaiseEvent FreeDiskSizeAlertEvent(size)


    End Sub

    Private Sub BtnSignOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSignOut.Click
        ' Like LogOff, SignOut bypasses SetMenuTitle and only notifies the host.
        RaiseEvent ButtonClickedEvent(ButtonClickEnum.SignOut)
    End Sub

    Private Sub CtlMonitorPoints1_DeviceDisconnectedEvent(ByVal devInfo As ClsDBDevices.DBDeviceInfo, ByVal playHandle As Integer) Handles CtlMonitorPoints1.DeviceDisconnectedEvent
        RaiseEvent DeviceDisconnectedEvent(devInfo, playHandle)
    End Sub

    Public Sub SetLang()
        ' Texts come from the controls/ctlmenus language unit under keys equal to the button
        ' names. LblMenuTitle is not updated here; it picks up a new button text only when
        ' SetMenuTitle next applies a different button.
        Dim _Lang As ClsLangUnit = G_LangWK.GetUnit("controls").GetUnit("ctlmenus")
        Me.BtnMonitorPoints.Text = _Lang.GetUnit("BtnMonitorPoints").GetText
        Me.BtnPTZ.Text = _Lang.GetUnit("BtnPTZ").GetText
        Me.BtnPlayBack.Text = _Lang.GetUnit("BtnPlayBack").GetText
        Me.BtnImageTool.Text = _Lang.GetUnit("BtnImageTool").GetText
        Me.BtnPicColor.Text = _Lang.GetUnit("BtnPicColor").GetText
        Me.BtnDeviceConfig.Text = _Lang.GetUnit("BtnDeviceConfig").GetText
        Me.BtnSystem.Text = _Lang.GetUnit("BtnSystem").GetText
        Me.BtnUserManager.Text = _Lang.GetUnit("BtnUserManager").GetText
        Me.BtnAdvanced.Text = _Lang.GetUnit("BtnAdvanced").GetText
        Me.BtnAbout.Text = _Lang.GetUnit("BtnAbout").GetText
        Me.BtnLogOff.Text = _Lang.GetUnit("BtnLogOff").GetText
        Me.BtnSignOut.Text = _Lang.GetUnit("BtnSignOut").GetText
        ' Each child then loads its own texts from the language data.
        Me.CtlDateTimeCPU1.SetLang()
        Me.CtlMonitorPoints1.SetLang()
        Me.CtlPTZ1.SetLang()
        Me.CtlImageColor1.SetLang()
        Me.CtlSystemMenus1.SetLang()
        Me.CtlUserMenus1.SetLang()
    End Sub

    Private Sub CtlMonitorPoints1_DelayPreviewEvent(ByVal devInfo As ClsDBDevices.DBDeviceInfo, ByVal streamType As Integer, ByVal delayTime As Integer) Handles CtlMonitorPoints1.DelayPreviewEvent
        RaiseEvent DelayPreviewEvent(devInfo, streamType, delayTime)
    End Sub

    Private Sub CtlMonitorPoints1_DeviceInfoClickEvent(ByVal devInfo As ClsDBDevices.DBDeviceInfo) Handles CtlMonitorPoints1.DeviceInfoClickEvent
        RaiseEvent DeviceInfoClickEvent(devInfo)
    End Sub

    Public Sub UpdateDevicesStatus()
        ' Forwards to the tree, which owns the device status display.
        CtlMonitorPoints1.UpdateDevicesStatus()
    End Sub

    Public Sub RealPreview(streamType As Integer, dispBuf As Integer)
        ' Both arguments go to the tree unchanged.
        CtlMonitorPoints1.RealPreview(streamType, dispBuf)
    End Sub
    Public Sub DelayPreview(streamType As Integer, Optional deylayTime As String = "")
        ' The delay is passed on as a string, unchanged; it defaults to an empty string when the
        ' caller omits it.
        CtlMonitorPoints1.DelayPreview(streamType, deylayTime)
    End Sub

End Class
