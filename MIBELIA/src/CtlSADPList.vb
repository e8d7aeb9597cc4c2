' Shows one grid of network devices found in three ways and lets the user change a device's
' network settings or pass it to the host. SADP replies arrive through a native callback, thermal
' cameras come from the ClsMvCamCtrl and ClsChinaVision enumeration lists, and AID records are
' pushed in through AddAidInfo. Each search round starts with SADPStart, EnumDevices and
' AidSearchEvent, and stamps m_UpdateTime. On each timer tick, AddDeviceInfoToSADPList drains the
' queues into the grid, merges rows by MAC or serial number, and prunes SADP rows that missed the
' current stamp. Editing goes through the hidden type column, and Option Compare Text makes every
' "=" and "<>" string comparison in this file case-insensitive.
Option Compare Text

Imports System.ComponentModel
Imports System.Runtime.InteropServices

Public Class CtlSADPList

#Region "枚举定义"

    ''' <summary>
    ''' The members are never used as numbers. Their ToString names become the grid column names in
    ''' InitSADPGrid, the keys for every cell read and write, and the language keys SetLang looks up
    ''' for headers. Renaming a member therefore renames the column and needs a matching language
    ''' entry.
    ''' </summary>
    Private Enum SADPInfoColumnEnum

        ''' <summary>
        ''' 编号
        ''' </summary>
        ''' <remarks></remarks>
        id

        ''' <summary>
        ''' 设备类型 0:SADP设备 1:热成像设备 2:AID 3:J-Tech设备
        ''' </summary>
        ''' <remarks></remarks>
        type

        ''' <summary>
        ''' 设备类型 (通用) SADP设备可能出现不同的显示名，用于形成显示的名称，以用于统一管理
        ''' </summary>
        ''' <remarks></remarks>
        type_disp

        ''' <summary>
        ''' 激活状态
        ''' </summary>
        ''' <remarks></remarks>
        status

        ''' <summary>
        ''' IP地址
        ''' </summary>
        ''' <remarks></remarks>
        ip

        ''' <summary>
        ''' 端口
        ''' </summary>
        ''' <remarks></remarks>
        port

        ''' <summary>
        ''' 服务增强型端口
        ''' </summary>
        ''' <remarks></remarks>
        service_port

        ''' <summary>
        ''' 软件版本
        ''' </summary>
        ''' <remarks></remarks>
        software_version

        ''' <summary>
        ''' IPv4网关
        ''' </summary>
        ''' <remarks></remarks>
        ipv4_gateway

        ''' <summary>
        ''' HTTP端口
        ''' </summary>
        ''' <remarks></remarks>
        http_port

        ''' <summary>
        ''' 设备序列号 (DVRForSADP320 SADP独有 编码器序列号)
        ''' </summary>
        ''' <remarks></remarks>
        serial_number

        ''' <summary>
        ''' 子网掩码
        ''' </summary>
        ''' <remarks></remarks>
        subnet_mask

        ''' <summary>
        ''' 物理地址 (原字符串查询摄像头会报错所以使用无 ':' 字符串的Mac地址)
        ''' </summary>
        ''' <remarks></remarks>
        mac

        ''' <summary>
        ''' 物理地址 (显示用)
        ''' </summary>
        ''' <remarks></remarks>
        mac_disp

        ''' <summary>
        ''' 编码通道数
        ''' </summary>
        ''' <remarks></remarks>
        channels

        ''' <summary>
        ''' DSP版本
        ''' </summary>
        ''' <remarks></remarks>
        dsp_version

        ''' <summary>
        ''' 启动时间
        ''' </summary>
        ''' <remarks></remarks>
        start_time

        ''' <summary>
        ''' IPv6地址
        ''' </summary>
        ''' <remarks></remarks>
        ipv6_address

        ''' <summary>
        ''' IPv6网关
        ''' </summary>
        ''' <remarks></remarks>
        ipv6_gateway

        ''' <summary>
        ''' IPv6子网前缀长度
        ''' </summary>
        ''' <remarks></remarks>
        ipv6_subnet_prefix_length

        ''' <summary>
        ''' 是否支持IPv6
        ''' </summary>
        ''' <remarks></remarks>
        is_support_ipv6

        ''' <summary>
        ''' 是否支持修改IPv6
        ''' </summary>
        ''' <remarks></remarks>
        is_support_ipv6_modification

        ''' <summary>
        ''' 是否支持DHCP
        ''' </summary>
        ''' <remarks></remarks>
        is_support_dhcp

        ''' <summary>
        ''' IPv4 DHCP状态
        ''' </summary>
        ''' <remarks></remarks>
        ipv4_dhcp_status

        ''' <summary>
        ''' 支持萤石云
        ''' </summary>
        ''' <remarks></remarks>
        is_support_ezviz

        ''' <summary>
        ''' 萤石云状态
        ''' </summary>
        ''' <remarks></remarks>
        ezviz_status

        ''' <summary>
        ''' 更新时间
        ''' </summary>
        ''' <remarks></remarks>
        update_time

    End Enum

#End Region

#Region "事件"

    ''' <summary>
    ''' 设备已修改事件
    ''' </summary>
    ''' <param name="macAddress">MAC地址</param>
    ''' <param name="devNetParam">修改后的设备的网络参数</param>
    ''' <param name="modifiedSuccess">修改是否成功</param>
    ''' <remarks></remarks>
    Public Event DeviceModifiedEvent(ByVal macAddress As String,
                                    ByVal devNetParam As ClsSADP.SADP_DEV_NET_PARAM,
                                    ByVal modifiedSuccess As Boolean)

    ''' <summary>
    ''' 添加设备至客户端事件
    ''' </summary>
    ''' <param name="mac">设备Mac地址</param>
    ''' <param name="ip">IP地址</param>
    ''' <param name="port">端口</param>
    ''' <remarks></remarks>
    Public Event AddDeviceToClientEvent(ByVal mac As String, ByVal ip As String, ByVal port As Integer,
                                        ByVal type As ClsDBDevices.DeviceTypeEnum, ByVal sn As String)

    ''' <summary>
    ''' 开始搜索 AID 事件
    ''' </summary>
    ''' <remarks></remarks>
    Public Event AidSearchEvent()


    ''' <summary>
    ''' AID 网络修改事件
    ''' </summary>
    ''' <param name="mac">mac</param>
    ''' <param name="ip">原始 IP</param>
    ''' <param name="newip">新 IP</param>
    ''' <param name="newmask">新子网掩码</param>
    ''' <param name="newgateway">新网关</param>
    ''' <remarks></remarks>
    Public Event AidNetworkModifyEvent(ByVal mac As String, ByVal ip As String, ByVal newip As String, ByVal newmask As String, ByVal newgateway As String)
#End Region

#Region "属性"

    ''' <summary>
    ''' DeviceFindCallBack fills this queue with one record per SADP reply, and
    ''' AddDeviceInfoToSADPList drains it one record at a time on each timer tick that is not a
    ''' round start.
    ''' </summary>
    Private m_DeviceInfoQueue As Queue(Of ClsSADP.SADP_DEVICE_INFO_V40)     '队列
    ''' <summary>
    ''' AddAidInfo adds AID records while holding SyncLock on this queue object.
    ''' AddDeviceInfoToSADPList takes a snapshot of it and clears it under the same lock.
    ''' </summary>
    Private m_AidInfoQueue As Queue(Of AidInfoStructure)                    '队列

    ''' <summary>
    ''' SADPStart assigns a new delegate here on every search round, just before handing it to the
    ''' native start call.
    ''' </summary>
    Private m_CallBackDelegate As ClsSADP.PDEVICE_FIND_CALLBACK_V40         'CallBack实例(否则会被GC回收)
    ''' <summary>
    ''' Counts timer ticks since the last search round. TmrSADPList_Tick starts a new round when it
    ''' reaches 60, and the refresh button and the device-modified handler reset it to 0.
    ''' </summary>
    Private m_AutoRefreshInterval As Integer                'DeviceInfo自动刷新时间
    ''' <summary>
    ''' Holds a stamp in yyyyMMddHHmmss form that is written into each refreshed row's update_time
    ''' cell. Pruning removes SADP rows whose cell differs from it, so a new stamp marks every SADP
    ''' row stale until its device reports again.
    ''' </summary>
    Private m_UpdateTime As String                          '每一轮SADP 扫描时的时间

    ''' <summary>
    ''' Used only as a 500 ms delay after a failed ForceIP change. Its completion handler then
    ''' reruns the AID search and the grid refresh.
    ''' </summary>
    Private WithEvents m_BWDelayTasks As BackgroundWorker

    ''' <summary>
    ''' Declared WithEvents so the dialog's DeviceModifiedEvent reaches
    ''' m_FrmSADPDeviceInfo_DeviceModifiedEvent. LoadDeviceInfoToSADPDeviceInfoForm replaces the
    ''' instance each time, and assigning to a WithEvents field moves the handler to the new form.
    ''' </summary>
    Private WithEvents m_FrmSADPDeviceInfo As New FrmSADPDeviceInfo

#End Region

#Region "初始化"

    ''' <summary>
    ''' 初始化
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Init()

        ' The timer stays off until SADPStart turns it on, so no tick drains the queues before a
        ' search has started.
        TmrSADPList.Enabled = False

        ' Assigning the WithEvents field wires DoWork and RunWorkerCompleted to the handlers at
        ' the end of the class.
        m_BWDelayTasks = New BackgroundWorker

        m_DeviceInfoQueue = New Queue(Of ClsSADP.SADP_DEVICE_INFO_V40)
        m_AidInfoQueue = New Queue(Of AidInfoStructure)
        ' Stays empty until SADPStart creates the callback that is handed to the native search.
        m_CallBackDelegate = Nothing

        ' The ForceIP panel appears only when ModifyDeviceNetworkParameters opens it for a row of
        ' type 1, 2 or 3.
        PlIndCamForceIP.Visible = False    '初始隐藏

        CtlIPCLogin1.Visible = False

        ' The columns must exist before any row is written, because every cell access goes through
        ' a column name.
        InitSADPGrid()

    End Sub

    ''' <summary>
    ''' 初始化SADP设备列表
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitSADPGrid()
        ' Rebuilds all columns from scratch. Hidden columns still carry values that later code
        ' reads, such as type for the edit dispatch and pruning, and mac for AID matching and the
        ' device-modified lookup.
        With CDgvSADPList
            .Columns.Clear()

            ' This order only fixes the display order, because no code indexes cells by position.
            AddColumnForSADPList(SADPInfoColumnEnum.id.ToString, "编号", 70)
            ' The hidden type column holds 0 for SADP, 1 for ClsMvCamCtrl cameras, 2 for AID and 3
            ' for ClsChinaVision cameras. The edit code branches on this value, and only rows of
            ' type 0 are pruned.
            AddColumnForSADPList(SADPInfoColumnEnum.type.ToString, "设备类型", 70, False)
            AddColumnForSADPList(SADPInfoColumnEnum.type_disp.ToString, "设备类型", 120)
            AddColumnForSADPList(SADPInfoColumnEnum.status.ToString, "激活状态", 100)
            AddColumnForSADPList(SADPInfoColumnEnum.ip.ToString, "IP地址", 100)
            AddColumnForSADPList(SADPInfoColumnEnum.port.ToString, "端口", 70)
            AddColumnForSADPList(SADPInfoColumnEnum.service_port.ToString, "服务增强型端口", 100, False)
            AddColumnForSADPList(SADPInfoColumnEnum.software_version.ToString, "软件版本", 100, False)
            AddColumnForSADPList(SADPInfoColumnEnum.ipv4_gateway.ToString, "IPv4网关", 100)
            AddColumnForSADPList(SADPInfoColumnEnum.http_port.ToString, "HTTP端口", 70)
            AddColumnForSADPList(SADPInfoColumnEnum.serial_number.ToString, "设备序列号", 150)
            AddColumnForSADPList(SADPInfoColumnEnum.subnet_mask.ToString, "子网掩码", 100)
            ' mac_disp holds the uppercase, NUL-free MAC and is the key for matching SADP replies.
            ' The hidden mac column keeps the raw decoded text for SADP rows.
            AddColumnForSADPList(SADPInfoColumnEnum.mac_disp.ToString, "物理地址", 120)
            AddColumnForSADPList(SADPInfoColumnEnum.mac.ToString, "mac", 120, False)
            AddColumnForSADPList(SADPInfoColumnEnum.channels.ToString, "编码通道数", 100, False)
            AddColumnForSADPList(SADPInfoColumnEnum.dsp_version.ToString, "DSP版本", 100, False)
            AddColumnForSADPList(SADPInfoColumnEnum.start_time.ToString, "启动时间", 120)
            AddColumnForSADPList(SADPInfoColumnEnum.ipv6_address.ToString, "IPv6地址", 100, False)
            AddColumnForSADPList(SADPInfoColumnEnum.ipv6_gateway.ToString, "IPv6网关", 100, False)
            AddColumnForSADPList(SADPInfoColumnEnum.ipv6_subnet_prefix_length.ToString, "IPv6子网前缀长度", 100, False)
            AddColumnForSADPList(SADPInfoColumnEnum.is_support_ipv6.ToString, "是否支持IPv6", 100, False)
            AddColumnForSADPList(SADPInfoColumnEnum.is_support_ipv6_modification.ToString, "是否支持修改IPv6", 100, False)
            AddColumnForSADPList(SADPInfoColumnEnum.is_support_dhcp.ToString, "是否支持DHCP", 100, False)
            AddColumnForSADPList(SADPInfoColumnEnum.ipv4_dhcp_status.ToString, "IPv4 DHCP状态", 100, False)
            AddColumnForSADPList(SADPInfoColumnEnum.is_support_ezviz.ToString, "支持萤石云", 100, False)
            AddColumnForSADPList(SADPInfoColumnEnum.ezviz_status.ToString, "萤石云状态", 100, False)
            ' This hidden stamp is compared with m_UpdateTime during pruning.
            AddColumnForSADPList(SADPInfoColumnEnum.update_time.ToString, "更新时间", 100, False)
        End With
    End Sub

    ''' <summary>
    ''' 为 CDgvSADPList 新增一列
    ''' </summary>
    ''' <param name="columnName">栏位名称</param>
    ''' <param name="headerText">显示文字</param>
    ''' <param name="columnWidth">栏位宽</param>
    ''' <param name="isVisible">是否显示</param>
    ''' <remarks></remarks>
    Private Sub AddColumnForSADPList(ByVal columnName As String, headerText As String, ByVal columnWidth As Integer, Optional ByVal isVisible As Boolean = True)
        Dim NewColumn As New MireRen.DataGridViewColumnEx
        With NewColumn
            ' Setting Name is what lets Cells(name) find the column. SetLang later replaces the
            ' header text set on the next line with the language text.
            .Name = columnName                  '栏位名称
            .HeaderText = headerText            '显示文字
            .Width = columnWidth                '栏位宽
            .Visible = isVisible                '是否显示
        End With
        CDgvSADPList.Columns.Add(NewColumn)
    End Sub

    ''' <summary>
    ''' 在队列中取出信息并添加至界面
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AddDeviceInfoToSADPList()

        ' All the matching loops below reuse GridRow as their For Each variable. After Exit For it
        ' still points at the matching row, and the writes that follow update that row. When
        ' nothing matches, AddNewRow replaces it.
        Dim GridRow As DataGridViewRow
        Dim ClsLgUnit As GSLang.ClsLangUnit = G_LangWK.GetUnit("controls").GetUnit("CtlSADPList")

        Dim StatusUnit As GSLang.ClsLangUnit = G_LangWK.GetUnit("controls").GetUnit("CtlSADPList").GetUnit("status")
        ' These status texts are fetched once per call and reused for every row written in this
        ' pass.
        Dim StatusActivated As String = StatusUnit.GetUnit("Activated").GetText
        Dim StatusNotActive As String = StatusUnit.GetUnit("not active").GetText
        Dim StatusSupported As String = StatusUnit.GetUnit("supported").GetText
        Dim StatusNotSupported As String = StatusUnit.GetUnit("not supported").GetText
        Dim StatusEnabled As String = StatusUnit.GetUnit("Enabled").GetText
        Dim StatusDisabled As String = StatusUnit.GetUnit("Disabled").GetText

        'SADP
        GridRow = Nothing
        ' Drains the whole queue on each call. Each record merges into the row with the same MAC
        ' or adds a new row, so repeated replies from one device during a round keep updating a
        ' single row.
        While m_DeviceInfoQueue.Count > 0

            ' The record is dequeued before it is processed. If it fails below, it is gone for
            ' this pass and returns only when the device replies again.
            Dim DeviceInfo As ClsSADP.SADP_DEVICE_INFO_V40 = m_DeviceInfoQueue.Dequeue

            Dim ExistFlag As Boolean = False    '存在标记
            For Each GridRow In CDgvSADPList.Rows
                Try
                    ' Normalises the reply's MAC the same way the mac_disp cell is written:
                    ' decoded as ASCII, trimmed, NUL padding removed and uppercased. A fixed-size
                    ' buffer holding the MAC followed by NUL bytes thus becomes just the MAC text
                    ' and matches the stored cell.
                    If UCase(CStr(GridRow.Cells(SADPInfoColumnEnum.mac_disp.ToString).Value)) = UCase(Replace(Trim(System.Text.Encoding.ASCII.GetString(DeviceInfo.struSadpDeviceInfo.szMAC)), vbNullChar, "")) Then
                        ExistFlag = True
                        Exit For
                    End If
                Catch ex As Exception
                    ' An exception while reading an existing row abandons this device for the
                    ' whole pass, and none of its cells are written.
                    Continue While
                End Try
            Next

            Try

                Dim typeDispSADP As String = ClsLgUnit.GetUnit("CDgvSADPList").GetUnit("type").GetUnit("0").GetText
                ' A byActivated byte whose character is "1" shows the not-active text. Any other
                ' value shows the activated text.
                Dim activatedStatusText As String = IIf(Chr(DeviceInfo.struSadpDeviceInfo.byActivated) = "1",
                                        StatusNotActive, StatusActivated)
                ' The fixed-size ASCII buffers are decoded as they are, so these strings keep
                ' their NUL padding. Only the serial number, start time and mac_disp values are
                ' stripped.
                Dim ipv4Address As String = System.Text.Encoding.ASCII.GetString(DeviceInfo.struSadpDeviceInfo.szIPv4Address)
                Dim ipv4Gateway As String = System.Text.Encoding.ASCII.GetString(DeviceInfo.struSadpDeviceInfo.szIPv4Gateway)
                ' Numeric fields reach String through implicit conversion, so a port of 80 becomes
                ' the text "80".
                Dim portStr As String = DeviceInfo.struSadpDeviceInfo.dwPort
                Dim softwareVersion As String = System.Text.Encoding.ASCII.GetString(DeviceInfo.struSadpDeviceInfo.szDeviceSoftwareVersion)
                Dim httpPort As String =
                DeviceInfo.struSadpDeviceInfo.wHttpPort
                Dim serialNumber As String = Replace(Trim(System.Text.Encoding.ASCII.GetString(DeviceInfo.struSadpDeviceInfo.szSerialNO)), vbNullChar, "")
                Dim ipv4SubnetMask As String = System.Text.Encoding.ASCII.GetString(DeviceInfo.struSadpDeviceInfo.szIPv4SubnetMask)
                Dim mac As String = System.Text.Encoding.ASCII.GetString(DeviceInfo.struSadpDeviceInfo.szMAC)
                Dim channels As String = DeviceInfo.struSadpDeviceInfo.wDigitalChannelNum
                Dim dspVersion As String = System.Text.Encoding.ASCII.GetString(DeviceInfo.struSadpDeviceInfo.szDSPVersion)
                Dim startTime As String = Replace(Trim(System.Text.Encoding.ASCII.GetString(DeviceInfo.struSadpDeviceInfo.szBootTime)), vbNullChar, "")
                Dim ipv6Address As String = System.Text.Encoding.ASCII.GetString(DeviceInfo.struSadpDeviceInfo.szIPv6Address)
                Dim ipv6Gateway As String = System.Text.Encoding.ASCII.GetString(DeviceInfo.struSadpDeviceInfo.szIPv6Gateway)
                Dim ipv6MaskLen As String = DeviceInfo.struSadpDeviceInfo.byIPv6MaskLen
                Dim isSupportIpv6Text As String = IIf(Chr(DeviceInfo.struSadpDeviceInfo.bySupport) = "1",
                                                      StatusSupported, StatusNotSupported)
                Dim isSupportIpv6ModifyText As String = IIf(Chr(DeviceInfo.struSadpDeviceInfo.bySupport) = "1",
                                                      StatusSupported, StatusNotSupported)
                Dim isSupportDhcpText As String = IIf(Chr(DeviceInfo.struSadpDeviceInfo.bySupport) = "1",
                                                      StatusSupported, StatusNotSupported)
                Dim ipv4DhcpText As String = IIf(Chr(DeviceInfo.struSadpDeviceInfo.bySupport) = "1",
                                                      StatusSupported, StatusNotSupported)
                Dim isSupportEzvizText As String = IIf(Chr(DeviceInfo.struSadpDeviceInfo.byEZVIZCode) = "1",
                                                      StatusSupported, StatusNotSupported)
                Dim ezvizStatusText As String = IIf(Chr(DeviceInfo.struSadpDeviceInfo.byEZVIZCode) = "1",
                                                      StatusSupported, StatusNotSupported)


                ' When ExistFlag is True, GridRow already points at the matching row left by the
                ' search loop.
                If Not ExistFlag Then   '不存在则添加
                    GridRow = CDgvSADPList.AddNewRow
                End If

                ' This is the integer 0. Pruning compares CStr of this cell with "0", which
                ' matches.
                GridRow.Cells(SADPInfoColumnEnum.type.ToString).Value = 0   'SADP设备
                GridRow.Cells(SADPInfoColumnEnum.type_disp.ToString).Value = typeDispSADP   'SADP设备
                GridRow.Cells(SADPInfoColumnEnum.status.ToString).Value = activatedStatusText   '激活状态
                GridRow.Cells(SADPInfoColumnEnum.ip.ToString).Value = ipv4Address   'IPv4地址
                GridRow.Cells(SADPInfoColumnEnum.port.ToString).Value = portStr   '端口 为了和 AID 设备列表中的端口栏位保持一致，所以设置为端口
                GridRow.Cells(SADPInfoColumnEnum.service_port.ToString).Value = "N/A"   '服务增强型端口 不支持
                GridRow.Cells(SADPInfoColumnEnum.software_version.ToString).Value = softwareVersion   '软件版本
                GridRow.Cells(SADPInfoColumnEnum.ipv4_gateway.ToString).Value = ipv4Gateway   'IPv4网关
                GridRow.Cells(SADPInfoColumnEnum.http_port.ToString).Value = httpPort   'HTTP端口
                GridRow.Cells(SADPInfoColumnEnum.serial_number.ToString).Value = serialNumber   '设备序列号
                GridRow.Cells(SADPInfoColumnEnum.subnet_mask.ToString).Value = ipv4SubnetMask   '子网掩码
                ' Holds the raw decoded MAC, including any NUL padding. The device-modified
                ' handler strips NULs from it before comparing.
                GridRow.Cells(SADPInfoColumnEnum.mac.ToString).Value = mac   '物理地址的无 ':' 版本，用于查询设备会报错
                GridRow.Cells(SADPInfoColumnEnum.mac_disp.ToString).Value =
                    UCase(Replace(Trim(mac), vbNullChar, ""))   '物理地址
                GridRow.Cells(SADPInfoColumnEnum.channels.ToString).Value = channels   '编码通道数
                GridRow.Cells(SADPInfoColumnEnum.dsp_version.ToString).Value = dspVersion   'DSP版本
                GridRow.Cells(SADPInfoColumnEnum.start_time.ToString).Value = startTime   '启动时间
                GridRow.Cells(SADPInfoColumnEnum.ipv6_address.ToString).Value = ipv6Address   'IPv6地址
                GridRow.Cells(SADPInfoColumnEnum.ipv6_gateway.ToString).Value = ipv6Gateway   'IPv6网关
                GridRow.Cells(SADPInfoColumnEnum.ipv6_subnet_prefix_length.ToString).Value = ipv6MaskLen   'IPv6子网前缀长度
                GridRow.Cells(SADPInfoColumnEnum.is_support_ipv6.ToString).Value = isSupportIpv6Text   '是否支持IPv6
                GridRow.Cells(SADPInfoColumnEnum.is_support_ipv6_modification.ToString).Value = IIf(Chr(DeviceInfo.struSadpDeviceInfo.bySupport) = "1",
                                                      StatusSupported, StatusNotSupported)   '是否支持修改IPv6
                GridRow.Cells(SADPInfoColumnEnum.is_support_dhcp.ToString).Value = IIf(Chr(DeviceInfo.struSadpDeviceInfo.bySupport) = "1",
                                                      StatusEnabled, StatusDisabled)   '是否支持DHCP
                GridRow.Cells(SADPInfoColumnEnum.ipv4_dhcp_status.ToString).Value = IIf(Chr(DeviceInfo.struSadpDeviceInfo.bySupport) = "1",
                                                      StatusEnabled, StatusDisabled)   'IPv4 DHCP状态
                GridRow.Cells(SADPInfoColumnEnum.is_support_ezviz.ToString).Value = IIf(Chr(DeviceInfo.struSadpDeviceInfo.byEZVIZCode) = "1",
                                                      StatusSupported, StatusNotSupported)   '支持萤石云
                GridRow.Cells(SADPInfoColumnEnum.ezviz_status.ToString).Value = IIf(Chr(DeviceInfo.struSadpDeviceInfo.byEZVIZCode) = "1",
                                                      StatusSupported, StatusNotSupported)   '萤石云状态
                ' Marks the row as seen in the current round so the pruning step keeps it.
                GridRow.Cells(SADPInfoColumnEnum.update_time.ToString).Value = m_UpdateTime   '更新时间 标记用
            Catch ex As Exception
                ' A failure is only logged. Cells written before the exception stay as they are,
                ' and a row added for this device remains in the grid.
                G_Log.WriteLog(ex.Message)
            End Try
            ' The count is refreshed after each record, so it tracks the rows currently in the
            ' grid, including ones about to be pruned.
            LblDeviceCount.Text = CDgvSADPList.Rows.Count
        End While

        '热成像设备
        If ClsMvCamCtrl.DeviceInfoList.nDeviceNum > 0 Then
            ' This block runs only when the ClsMvCamCtrl enumeration reported at least one device.
            ' Its rows are matched by serial number, not by MAC.
            Dim typeDispICam As String = ClsLgUnit.GetUnit("CDgvSADPList").GetUnit("type").GetUnit("1").GetText
            Dim ExistFlag As Boolean = False    '存在标记
            If Not ClsMvCamCtrl.ICamInfoList Is Nothing Then
                For Each CamInfo In ClsMvCamCtrl.ICamInfoList
                    ExistFlag = False
                    ' Cameras with this vendor string are skipped here. The ClsChinaVision block
                    ' below adds rows of type 3 from its own list.
                    If UCase(CamInfo.vendor) = "CHINAVISION" Then '中安的
                        Continue For
                    End If
                    ' Unlike the SADP loop, an exception while reading a row only moves on to the
                    ' next row.
                    For Each GridRow In CDgvSADPList.Rows
                        Try
                            If UCase(CStr(GridRow.Cells(SADPInfoColumnEnum.serial_number.ToString).Value)) = UCase(CamInfo.sn) Then
                                ExistFlag = True
                                Exit For
                            End If
                        Catch ex As Exception
                        End Try
                    Next
                    If Not ExistFlag Then   '不存在则添加
                        GridRow = CDgvSADPList.AddNewRow
                    End If

                    ' Gives a provisional number from the current row count. SetCDgvSADPListID
                    ' renumbers every row at the end of the method.
                    GridRow.Cells(SADPInfoColumnEnum.id.ToString).Value = CDgvSADPList.Rows.Count.ToString.PadLeft(3, "0")    '编号
                    ' This is the string "1", while SADP and AID rows hold integers. CInt in the
                    ' edit handlers accepts both forms.
                    GridRow.Cells(SADPInfoColumnEnum.type.ToString).Value = "1"  '热成像
                    GridRow.Cells(SADPInfoColumnEnum.type_disp.ToString).Value = typeDispICam  '热成像
                    GridRow.Cells(SADPInfoColumnEnum.status.ToString).Value = StatusActivated   '激活状态
                    GridRow.Cells(SADPInfoColumnEnum.ip.ToString).Value = CamInfo.ip   'IPv4地址
                    GridRow.Cells(SADPInfoColumnEnum.port.ToString).Value = ""   '端口 虚拟摄像头无端口
                    GridRow.Cells(SADPInfoColumnEnum.service_port.ToString).Value = "N/A"   '服务增强型端口 不支持
                    GridRow.Cells(SADPInfoColumnEnum.software_version.ToString).Value = CamInfo.version   '软件版本
                    GridRow.Cells(SADPInfoColumnEnum.ipv4_gateway.ToString).Value = CamInfo.gateway   'IPv4网关
                    GridRow.Cells(SADPInfoColumnEnum.serial_number.ToString).Value = CamInfo.sn   '设备序列号
                    GridRow.Cells(SADPInfoColumnEnum.subnet_mask.ToString).Value = CamInfo.mask   '子网掩码
                    GridRow.Cells(SADPInfoColumnEnum.mac.ToString).Value = UCase(CamInfo.mac)   '物理地址的无 ':' 版本用于查询设备会报错
                    GridRow.Cells(SADPInfoColumnEnum.mac_disp.ToString).Value = UCase(CamInfo.mac)    '物理地址
                    ' These rows are stamped but never pruned, because only type "0" rows are
                    ' removed. A camera that disappears keeps its row until BtnRefresh clears the
                    ' grid.
                    GridRow.Cells(SADPInfoColumnEnum.update_time.ToString).Value = m_UpdateTime   '更新时间 标记用

                    ' The camera structure is kept on the row so CtlICamForceIP1_ConfirmEvent can
                    ' read it back when the user confirms new settings.
                    GridRow.Tag = CamInfo           '摄像头信息结构
                    LblDeviceCount.Text = CDgvSADPList.Rows.Count
                Next
            End If
        End If

        ' Repeats the thermal logic for cameras listed by ClsChinaVision. They are matched by
        ' serial number and stored as type "3", shown with the same display name as type 1.
        If Not ClsChinaVision.ICamInfoList Is Nothing AndAlso ClsChinaVision.ICamInfoList.Count > 0 Then
            Dim typeDispICam As String = ClsLgUnit.GetUnit("CDgvSADPList").GetUnit("type").GetUnit("1").GetText
            Dim ExistFlag As Boolean = False    '存在标记

            For Each CamInfo In ClsChinaVision.ICamInfoList
                ' ExistFlag is reset for each camera, so a match for one camera does not carry
                ' over to the next.
                ExistFlag = False
                For Each GridRow In CDgvSADPList.Rows
                    Try
                        If UCase(CStr(GridRow.Cells(SADPInfoColumnEnum.serial_number.ToString).Value)) = UCase(CamInfo.sn) Then
                            ExistFlag = True
                            Exit For
                        End If
                    Catch ex As Exception
                    End Try
                Next

                If Not ExistFlag Then   '不存在则添加
                    GridRow = CDgvSADPList.AddNewRow
                End If

                GridRow.Cells(SADPInfoColumnEnum.id.ToString).Value = CDgvSADPList.Rows.Count.ToString.PadLeft(3, "0")    '编号
                GridRow.Cells(SADPInfoColumnEnum.type.ToString).Value = "3"  'type = 3 J-Tech中安的设备
                GridRow.Cells(SADPInfoColumnEnum.type_disp.ToString).Value = typeDispICam  '设备类型
                GridRow.Cells(SADPInfoColumnEnum.status.ToString).Value = StatusActivated   '激活状态
                GridRow.Cells(SADPInfoColumnEnum.ip.ToString).Value = CamInfo.ip   'IPv4地址
                GridRow.Cells(SADPInfoColumnEnum.port.ToString).Value = ""   '端口 虚拟摄像头无端口
                GridRow.Cells(SADPInfoColumnEnum.service_port.ToString).Value = "N/A"   '服务增强型端口 不支持
                GridRow.Cells(SADPInfoColumnEnum.software_version.ToString).Value = CamInfo.version   '软件版本
                GridRow.Cells(SADPInfoColumnEnum.ipv4_gateway.ToString).Value = CamInfo.gateway   'IPv4网关
                GridRow.Cells(SADPInfoColumnEnum.serial_number.ToString).Value = CamInfo.sn   '设备序列号
                GridRow.Cells(SADPInfoColumnEnum.subnet_mask.ToString).Value = CamInfo.mask   '子网掩码
                GridRow.Cells(SADPInfoColumnEnum.mac.ToString).Value = UCase(CamInfo.mac)   '物理地址的无 ':' 版本用于查询设备会报错
                GridRow.Cells(SADPInfoColumnEnum.mac_disp.ToString).Value = UCase(CamInfo.mac)    '物理地址
                GridRow.Cells(SADPInfoColumnEnum.update_time.ToString).Value = m_UpdateTime   '更新时间 标记用

                ' On confirm, this Tag is read back for its sdkCameraDevInfo member and passed to
                ' CameraGigeSetIp.
                GridRow.Tag = CamInfo           '摄像头信息结构
                LblDeviceCount.Text = CDgvSADPList.Rows.Count
            Next
        End If

        'AID
        Dim aidInfo As AidInfoStructure()

        ' Copies and clears the queue under the lock, so AddAidInfo callers wait only for the
        ' copy. Records queued while the loop below runs wait for the next call.
        SyncLock m_AidInfoQueue
            aidInfo = m_AidInfoQueue.ToArray
            m_AidInfoQueue.Clear()
        End SyncLock

        ' An empty snapshot is a zero-length array, and the loop body does not run.
        For i = 0 To aidInfo.Length - 1
            Dim stu As AidInfoStructure = aidInfo(i)

            Dim ExistFlag As Boolean = False    '存在标记
            For Each GridRow In CDgvSADPList.Rows
                Try
                    ' AID rows are matched on the hidden mac column against the MAC that was
                    ' passed to AddAidInfo.
                    If UCase(CStr(GridRow.Cells(SADPInfoColumnEnum.mac.ToString).Value)) = UCase(stu.mac) Then
                        ExistFlag = True
                        Exit For
                    End If
                Catch ex As Exception
                End Try
            Next

            Try
                ' The lookup sits inside the Try, so a missing language unit is logged and skips
                ' this record.
                Dim typeDispAid As String = ClsLgUnit.GetUnit("CDgvSADPList").GetUnit("type").GetUnit("2").GetText
                If Not ExistFlag Then   '不存在则添加
                    GridRow = CDgvSADPList.AddNewRow
                End If

                ' This is the integer 2. The port cell keeps the AID port so
                ' TsmiAddDeviceToClient_Click can read it back.
                GridRow.Cells(SADPInfoColumnEnum.type.ToString).Value = 2     'AID设备
                GridRow.Cells(SADPInfoColumnEnum.type_disp.ToString).Value = typeDispAid     'AID设备
                GridRow.Cells(SADPInfoColumnEnum.status.ToString).Value = StatusActivated     '激活状态
                GridRow.Cells(SADPInfoColumnEnum.ip.ToString).Value = stu.ip       'IPv4地址
                GridRow.Cells(SADPInfoColumnEnum.port.ToString).Value = CStr(stu.port)       'AID端口
                GridRow.Cells(SADPInfoColumnEnum.service_port.ToString).Value = "N/A"       '服务增强型端口
                GridRow.Cells(SADPInfoColumnEnum.software_version.ToString).Value = "N/A"      '软件版本
                GridRow.Cells(SADPInfoColumnEnum.ipv4_gateway.ToString).Value = stu.gateway        'IPv4网关
                GridRow.Cells(SADPInfoColumnEnum.serial_number.ToString).Value = "N/A"       '设备序列号
                GridRow.Cells(SADPInfoColumnEnum.subnet_mask.ToString).Value = stu.mask       '子网掩码
                GridRow.Cells(SADPInfoColumnEnum.mac.ToString).Value = stu.mac       '物理地址
                GridRow.Cells(SADPInfoColumnEnum.mac_disp.ToString).Value = stu.mac       '物理地址
                GridRow.Cells(SADPInfoColumnEnum.update_time.ToString).Value = m_UpdateTime       '更新时间 标记用
            Catch ex As Exception
                G_Log.WriteLog(ex.Message)
            End Try
            LblDeviceCount.Text = CDgvSADPList.Rows.Count
        Next

        '清理未更新内容
        For i = CDgvSADPList.Rows.Count - 1 To 0 Step -1
            ' Walks from the last row to the first, so removing a row does not shift the indexes
            ' still to be visited.
            Try
                GridRow = CDgvSADPList.Rows(i)
                ' Removes SADP rows whose stamp is not the current round's. After a new stamp is
                ' set, any row whose device has not yet replied is removed on the first tick that
                ' runs this step. This step runs on every call, even when the queues are empty.
                If CStr(GridRow.Cells(SADPInfoColumnEnum.update_time.ToString).Value) <> m_UpdateTime AndAlso CStr(GridRow.Cells(SADPInfoColumnEnum.type.ToString).Value) = "0" Then
                    CDgvSADPList.Rows.Remove(GridRow)
                End If
            Catch ex As Exception
            End Try
        Next

        '重新设置编号
        SetCDgvSADPListID()
    End Sub

#End Region

#Region "添加AID信息至队列"

    ''' <summary>
    ''' AID信息结构体
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure AidInfoStructure
        ''' <summary>
        ''' mac
        ''' </summary>
        ''' <remarks></remarks>
        Dim mac As String

        ''' <summary>
        ''' ip
        ''' </summary>
        ''' <remarks></remarks>
        Dim ip As String

        ''' <summary>
        ''' mask
        ''' </summary>
        ''' <remarks></remarks>
        Dim mask As String

        ''' <summary>
        ''' gateway
        ''' </summary>
        ''' <remarks></remarks>
        Dim gateway As String

        ''' <summary>
        ''' dns
        ''' </summary>
        ''' <remarks></remarks>
        Dim dns As String

        ''' <summary>
        ''' port
        ''' </summary>
        ''' <remarks></remarks>
        Dim port As Integer

    End Structure

    ''' <summary>
    ''' 添加AID信息至队列委托
    ''' </summary>
    ''' <param name="mac">mac</param>
    ''' <param name="ip">ip</param>
    ''' <param name="mask">mask</param>
    ''' <param name="gateway">gateway</param>
    ''' <param name="dns">dns</param>
    ''' <param name="port">port</param>
    ''' <remarks></remarks>
    Public Delegate Sub AddAidInfoDelegate(ByVal mac As String, ByVal ip As String, ByVal mask As String,
                                           ByVal gateway As String, ByVal dns As String, ByVal port As Integer)

    ''' <summary>
    ''' 在队列中取出信息并添加至界面委托
    ''' </summary>
    ''' <remarks></remarks>
    Private Delegate Sub AddDeviceInfoToSADPListDelegate()

    ''' <summary>
    ''' 添加AID信息至队列
    ''' </summary>
    ''' <param name="mac">mac</param>
    ''' <param name="ip">ip</param>
    ''' <param name="mask">mask</param>
    ''' <param name="gateway">gateway</param>
    ''' <param name="dns">dns</param>
    ''' <param name="port">port</param>
    ''' <remarks></remarks>
    Public Sub AddAidInfo(ByVal mac As String, ByVal ip As String, ByVal mask As String,
                          ByVal gateway As String, ByVal dns As String, ByVal port As Integer)
        ' Copies the arguments into a value-type record. The dns value is kept in the record, but
        ' the grid has no column for it.
        Dim staAidInfo As AidInfoStructure
        staAidInfo = New AidInfoStructure
        staAidInfo.mac = mac
        staAidInfo.ip = ip
        staAidInfo.mask = mask
        staAidInfo.gateway = gateway
        staAidInfo.dns = dns
        staAidInfo.port = port
        ' Locks the same queue object that AddDeviceInfoToSADPList locks while draining. Init must
        ' have created the queue before this is called.
        SyncLock m_AidInfoQueue
            m_AidInfoQueue.Enqueue(staAidInfo)
        End SyncLock

    End Sub
#End Region

#Region "搜索设备"

    ''' <summary>
    ''' 添加搜索到的SADP设备至队列CallBack
    ''' </summary>
    ''' <param name="lpDeviceInfoV40">lpDeviceInfoV40</param>
    ''' <param name="pUserData">pUserData</param>
    ''' <remarks></remarks>
    Private Sub DeviceFindCallBack(ByVal lpDeviceInfoV40 As ClsSADP.SADP_DEVICE_INFO_V40, ByVal pUserData As IntPtr)
        ' Runs whenever the native SADP search reports a device. It only enqueues the record and
        ' leaves grid updates to the timer tick.
        m_DeviceInfoQueue.Enqueue(lpDeviceInfoV40)
    End Sub

    ''' <summary>
    ''' SADP开始搜索设备
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SADPStart()
        ' Shows the current row count right away, before any new replies arrive.
        LblDeviceCount.Text = CDgvSADPList.Rows.Count
        'CallBack
        m_CallBackDelegate = New ClsSADP.PDEVICE_FIND_CALLBACK_V40(AddressOf DeviceFindCallBack)

        ' Stops the previous native search first, so each round restarts it with the new callback.
        Dim startret As Integer = ClsSADP.SADP_Stop
        startret = ClsSADP.SADP_Start_V40(m_CallBackDelegate, 0, Nothing)
        ClsSADP.SADP_SetAutoRequestInterval(3)  '定间隔请求（0代表不设置，时间单位：秒）
        ' Blocks the calling thread for one second before the timer resumes. When called from the
        ' click, tick or dialog handlers, that is the UI thread.
        Threading.Thread.Sleep(1000)    '休眠 1000 毫秒
        ' Turns ticking back on. TmrSADPList_Tick switched it off on the tick that started this
        ' round.
        TmrSADPList.Enabled = True      '开始定时工作
    End Sub

    ''' <summary>
    ''' 搜索设备
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub EnumDevices()
        'ICam
        ClsMvCamCtrl.EnumDevices()
        ' Each library refreshes its own camera list. The grid reads those lists only on the next
        ' AddDeviceInfoToSADPList call.
        ClsChinaVision.EnumDevices()
    End Sub

    ''' <summary>
    ''' 搜索设备
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">e</param>
    ''' <remarks></remarks>
    Private Sub BtnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRefresh.Click

        ' Restarts the count, so the next automatic round comes 60 ticks after this manual one.
        m_AutoRefreshInterval = 0   '重置刷新时间

        m_UpdateTime = Format(Now, "yyyyMMddHHmmss")    '更新时间 作为标记用 此步骤失败将一直存在在列表中

        ' Removes rows of every type. This is the only place where thermal and AID rows are
        ' removed, and they return as the lists and queues are read on later ticks.
        CDgvSADPList.Rows.Clear()
        ' The firewall exception is checked before discovery restarts. The method returns early
        ' when the entry already exists.
        AllowToPassFW()
        SADPStart()
        EnumDevices()
        ' AID discovery is left to whoever handles this event. Its results reach the grid only
        ' through AddAidInfo.
        RaiseEvent AidSearchEvent()

    End Sub

#End Region

#Region "SADP列表自动刷新"

    ''' <summary>
    ''' Init runs after InitializeComponent because it sets designer controls and builds the grid
    ''' columns.
    ''' </summary>
    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.Init()

    End Sub

    ''' <summary>
    ''' 双击设备修改设备信息
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CDgvSADPList_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles CDgvSADPList.CellDoubleClick
        ' Header clicks carry RowIndex -1 and are ignored. Otherwise the edit acts on the first
        ' selected row, not on e.RowIndex.
        If e.RowIndex < 0 Then
            Exit Sub
        Else
            ModifyDeviceNetworkParameters()
        End If
    End Sub

    ''' <summary>
    ''' Grid加载信息到SADP设备信息
    ''' </summary>
    ''' <param name="gridrow"></param>
    ''' <remarks></remarks>
    Public Sub LoadDeviceInfoToSADPDeviceInfoForm(ByVal gridrow As DataGridViewRow)

        'Cdgv网格所有列自己定 但必须包含以下信息
        Dim macAddress As String = gridrow.Cells(SADPInfoColumnEnum.mac.ToString).Value
        ' Cell values are assigned to String implicitly. This method is reached only for rows of
        ' type 0.
        Dim softwareVersion As String = gridrow.Cells(SADPInfoColumnEnum.software_version.ToString).Value
        Dim serialNumber As String = gridrow.Cells(SADPInfoColumnEnum.serial_number.ToString).Value
        Dim ipv4Address As String = gridrow.Cells(SADPInfoColumnEnum.ip.ToString).Value
        Dim port As String = gridrow.Cells(SADPInfoColumnEnum.port.ToString).Value
        Dim ipv4SubnetMask As String = gridrow.Cells(SADPInfoColumnEnum.subnet_mask.ToString).Value
        Dim ipv4Gateway As String = gridrow.Cells(SADPInfoColumnEnum.ipv4_gateway.ToString).Value
        Dim ipv6Address As String = gridrow.Cells(SADPInfoColumnEnum.ipv6_address.ToString).Value
        Dim ipv6Gateway As String = gridrow.Cells(SADPInfoColumnEnum.ipv6_gateway.ToString).Value
        Dim ipv6MaskLen As String = gridrow.Cells(SADPInfoColumnEnum.ipv6_subnet_prefix_length.ToString).Value
        Dim httpPort As String = gridrow.Cells(SADPInfoColumnEnum.http_port.ToString).Value

        ' Disposes the previous dialog so each opening starts with a fresh form. The WithEvents
        ' field rebinds DeviceModifiedEvent to the new instance.
        If m_FrmSADPDeviceInfo IsNot Nothing Then m_FrmSADPDeviceInfo.Dispose()
        m_FrmSADPDeviceInfo = New FrmSADPDeviceInfo
        m_FrmSADPDeviceInfo.SetLang()
        m_FrmSADPDeviceInfo.LoadDeviceInfo(macAddress,
                                           softwareVersion,
                                           serialNumber,
                                           ipv4Address,
                                           port,
                                           ipv4SubnetMask,
                                           ipv4Gateway,
                                           ipv6Address,
                                           ipv6Gateway,
                                           ipv6MaskLen,
                                           httpPort)
        m_FrmSADPDeviceInfo.ShowInTaskbar = False
        m_FrmSADPDeviceInfo.StartPosition = FormStartPosition.CenterParent
        ' The dialog is modal with G_FormMain as its owner. This call returns only after the
        ' dialog closes, and any DeviceModifiedEvent raised while it is open is handled before
        ' that.
        m_FrmSADPDeviceInfo.ShowDialog(G_FormMain)

    End Sub

    ''' <summary>
    ''' 每60秒搜一次设备
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TmrSADPList_Tick(sender As Object, e As EventArgs) Handles TmrSADPList.Tick
        ' Every tick is counted. On 59 ticks out of 60 the queues are drained, and on the 60th a
        ' new round starts instead.
        m_AutoRefreshInterval = m_AutoRefreshInterval + 1
        If m_AutoRefreshInterval = 60 Then
            ' The timer is stopped while the round starts. SADPStart turns it back on after its
            ' one-second pause.
            TmrSADPList.Enabled = False
            m_AutoRefreshInterval = 0   '重置刷新时间
            m_UpdateTime = Format(Now, "yyyyMMddHHmmss")    '更新时间 作为标记用 此步骤失败将一直存在在列表中
            SADPStart()
            EnumDevices()
            RaiseEvent AidSearchEvent()
        Else
            ' The round-start tick does not drain the queues, so pruning under the new stamp first
            ' runs on the following tick.
            AddDeviceInfoToSADPList()
        End If

    End Sub


#End Region

#Region "修改设备信息"

    ''' <summary>
    ''' 修改网络参数
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">e</param>
    ''' <remarks></remarks>
    Private Sub TsmiModifyDeviceNetworkParameters_Click(sender As Object, e As EventArgs) Handles TsmiModifyDeviceNetworkParameters.Click
        ModifyDeviceNetworkParameters()
    End Sub

    ''' <summary>
    ''' 修改网络参数
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ModifyDeviceNetworkParameters()
        ' Nothing happens when no row is selected, and only the first selected row is edited.
        If CDgvSADPList.SelectedRows.Count > 0 Then
            Dim row As DataGridViewRow = CDgvSADPList.SelectedRows(0)
            ' CInt accepts both the integer and the string values stored in the type cell. A value
            ' outside 0 to 3 matches no case and does nothing.
            Select Case CInt(row.Cells(SADPInfoColumnEnum.type.ToString).Value)

                Case 0  'SADP
                    LoadDeviceInfoToSADPDeviceInfoForm(row)

                ' Rows of these types share the ForceIP panel. CtlICamForceIP1 receives the row
                ' type and its current IPv4 settings, and the grid panel stays disabled until a
                ' confirm succeeds or cancel is pressed.
                Case 1, 2, 3    '热成像&AID 均为ForceIP模式 添加其他类型ICam统一处理 J-Tech中安的
                    Dim ipv4Address As String = row.Cells(SADPInfoColumnEnum.ip.ToString).Value
                    Dim ipv4SubnetMask As String = row.Cells(SADPInfoColumnEnum.subnet_mask.ToString).Value
                    Dim ipv4Gateway As String = row.Cells(SADPInfoColumnEnum.ipv4_gateway.ToString).Value
                    CtlICamForceIP1.SetNetwork(CInt(row.Cells(SADPInfoColumnEnum.type.ToString).Value), ipv4Address, ipv4SubnetMask, ipv4Gateway)
                    PlSADPList.Enabled = False
                    PlIndCamForceIP.Visible = True
                    PlIndCamForceIP.BringToFront()

            End Select

        End If
    End Sub

#End Region

#Region "新增相机"
    ''' <summary>
    ''' 添加当前设备至客户端
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">e</param>
    ''' <remarks></remarks>
    Private Sub TsmiAddDeviceToClient_Click(sender As Object, e As EventArgs) Handles TsmiAddDeviceToClient.Click

        ' Only the first selected row is sent, even when several rows are selected.
        If CDgvSADPList.SelectedRows.Count > 0 Then
            Dim row As DataGridViewRow = CDgvSADPList.SelectedRows(0)
            Dim mac As String = row.Cells(SADPInfoColumnEnum.mac.ToString).Value
            Dim ip As String = row.Cells(SADPInfoColumnEnum.ip.ToString).Value
            ' The type cell value is converted to the enum by its number, and the inline comment
            ' gives the meaning of 0 to 3.
            Dim type As ClsDBDevices.DeviceTypeEnum = row.Cells(SADPInfoColumnEnum.type.ToString).Value    '0:SADP设备 1:热成像设备 2:AID '3:J-Tech设备
            Dim sn As String = row.Cells(SADPInfoColumnEnum.serial_number.ToString).Value
            Dim port As Integer

            ' For IPC and AID the port cell is converted to Integer. ICAM and CNICAM send 0, and
            ' any other type keeps the default 0. Thermal rows hold an empty port cell, which this
            ' branch never converts.
            If type = ClsDBDevices.DeviceTypeEnum.IPC OrElse type = ClsDBDevices.DeviceTypeEnum.AID Then
                port = row.Cells(SADPInfoColumnEnum.port.ToString).Value
            ElseIf type = ClsDBDevices.DeviceTypeEnum.ICAM OrElse type = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                port = 0
            End If

            RaiseEvent AddDeviceToClientEvent(mac, ip, port, type, sn)
        End If
    End Sub

#End Region

#Region "选择设备与相关事件"

    Private Sub m_FrmSADPDeviceInfo_DeviceModifiedEvent(macAddress As String, devNetParam As ClsSADP.SADP_DEV_NET_PARAM, modifiedSuccess As Boolean) Handles m_FrmSADPDeviceInfo.DeviceModifiedEvent

        ' On success, each row whose mac cell, with NULs removed, equals macAddress gets the new
        ' settings. On failure the rows keep their values.
        If modifiedSuccess Then
            For Each row As DataGridViewRow In CDgvSADPList.Rows
                If Replace(row.Cells(SADPInfoColumnEnum.mac.ToString).Value, vbNullChar, "") = macAddress Then
                    ' These fields are decoded as ASCII including any NUL padding, the same way as
                    ' in the SADP fill code.
                    row.Cells(SADPInfoColumnEnum.ip.ToString).Value = System.Text.Encoding.ASCII.GetString(devNetParam.szIPv4Address)
                    row.Cells(SADPInfoColumnEnum.subnet_mask.ToString).Value = System.Text.Encoding.ASCII.GetString(devNetParam.szIPv4SubNetMask)
                    row.Cells(SADPInfoColumnEnum.ipv4_gateway.ToString).Value = System.Text.Encoding.ASCII.GetString(devNetParam.szIPv4Gateway)
                    row.Cells(SADPInfoColumnEnum.ipv6_address.ToString).Value = System.Text.Encoding.ASCII.GetString(devNetParam.szIPv6Address)
                    row.Cells(SADPInfoColumnEnum.ipv6_gateway.ToString).Value = System.Text.Encoding.ASCII.GetString(devNetParam.szIPv6Gateway)
                    row.Cells(SADPInfoColumnEnum.ipv6_subnet_prefix_length.ToString).Value = CStr(devNetParam.byIPv6MaskLen)
                    row.Cells(SADPInfoColumnEnum.port.ToString).Value = CStr(devNetParam.wPort)
                    row.Cells(SADPInfoColumnEnum.http_port.ToString).Value = CStr(devNetParam.wHttpPort)
                End If
            Next
        End If

        ' A full search round starts whether or not the change worked, so the grid is refreshed
        ' from the devices themselves.
        m_AutoRefreshInterval = 0   '重置刷新时间
        m_UpdateTime = Format(Now, "yyyyMMddHHmmss")    '更新时间 作为标记用 此步骤失败将一直存在在列表中
        SADPStart()
        EnumDevices()
        RaiseEvent AidSearchEvent()
        ' Passes the dialog's result on unchanged to the handlers of this control's own event.
        RaiseEvent DeviceModifiedEvent(macAddress, devNetParam, modifiedSuccess)
    End Sub

    ''' <summary>
    ''' Must run after the grid is built, because it walks the existing columns. Each header is
    ''' looked up under a language unit named after the column, which is the enum member name.
    ''' </summary>
    Public Sub SetLang()
        Dim ClsLgUnit As GSLang.ClsLangUnit = G_LangWK.GetUnit("controls").GetUnit("CtlSADPList")
        Dim ClsLgCD As GSLang.ClsLangUnit = ClsLgUnit.GetUnit("CDgvSADPList")

        BtnRefresh.Text = G_LangWK.GetUnit("commons").GetUnit("search").GetText
        LblDeviceCountText.Text = ClsLgUnit.GetUnit("LblDeviceCountText").GetText
        LblToolTip.Text = ClsLgUnit.GetUnit("LblToolTip").GetText
        TsmiModifyDeviceNetworkParameters.Text = ClsLgUnit.GetUnit("TsmiModifyDeviceNetworkParameters").GetText
        TsmiAddDeviceToClient.Text = ClsLgUnit.GetUnit("TsmiAddDeviceToClient").GetText
        TsmiAddSelectedDevicesToClient.Text = ClsLgUnit.GetUnit("TsmiAddSelectedDevicesToClient").GetText

        For Each column As DataGridViewColumn In CDgvSADPList.Columns
            column.HeaderText = ClsLgCD.GetUnit(column.Name).GetText
        Next

        ' Also refreshes the texts of the embedded ForceIP control.
        CtlICamForceIP1.SetLang()

    End Sub

#End Region

#Region "允许放行防火墙"
    ''' <summary>
    ''' 添加防火墙例外
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AllowToPassFW()
        Dim fwMgr As NetFwTypeLib.INetFwMgr
        Dim fwApp As NetFwTypeLib.INetFwAuthorizedApplication
        ' Uses the Windows Firewall COM manager created by its ProgID and works on the current
        ' profile.
        fwMgr = CreateObject("HNetCfg.FwMgr")

        ' Compares executable paths case-insensitively. An existing entry for this executable ends
        ' the method without any change.
        For Each fwApp In fwMgr.LocalPolicy.CurrentProfile.AuthorizedApplications
            If UCase(fwApp.ProcessImageFileName) = UCase(Application.ExecutablePath) Then '添加过则不添加
                Return
            End If
        Next

        ' Creates a new authorised-application entry for this executable, enabled, and adds it to
        ' the current profile's list.
        fwApp = CreateObject("HNetCfg.FwAuthorizedApplication")
        fwApp.Name = "ELSARIA VMS"      '自定义
        fwApp.ProcessImageFileName = Application.ExecutablePath        '程序路径
        fwApp.Enabled = True       '启用
        fwMgr.LocalPolicy.CurrentProfile.AuthorizedApplications.Add(fwApp)
    End Sub
#End Region

#Region "发送SEttingChange消息"

    ''' <summary>
    ''' Flags for SendMessageTimeout. Only SMTO_NORMAL is used by ChangeReg.
    ''' </summary>
    <Flags()>
    Public Enum SendMessageTimeoutFlags As UInteger
        SMTO_NORMAL = &H0
        SMTO_BLOCK = &H1
        SMTO_ABORTIFHUNG = &H2
        SMTO_NOTIMEOUTIFNOTHUNG = &H8
    End Enum

    ''' <summary>
    ''' Win32 SendMessageTimeout, which puts the message's reply in result.
    ''' </summary>
    <DllImport("user32.dll", SetLastError:=True, CharSet:=CharSet.Auto)>
    Public Shared Function SendMessageTimeout(ByVal windowHandle As IntPtr, ByVal Msg As UInteger, ByVal wParam As IntPtr, ByVal lParam As IntPtr, ByVal flags As SendMessageTimeoutFlags, ByVal timeout As UInteger, <Out()> ByRef result As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' This is the setting-change message id, and HWND_BROADCAST makes the call target all
    ''' top-level windows.
    ''' </summary>
    Const WM_SETTINGCHANGE As Integer = 26
    Const HWND_BROADCAST As Integer = 65535
    ''' <summary>
    ''' Receives the reply from ChangeReg's broadcast. No other code in this class reads it.
    ''' </summary>
    Dim result1 As IntPtr

    ''' <summary>
    ''' 发送SettingChange消息
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ChangeReg()
        ' Broadcasts with empty wParam and lParam and waits up to 1000 ms for each window. The
        ' return value is not examined.
        SendMessageTimeout(New IntPtr(HWND_BROADCAST), WM_SETTINGCHANGE, IntPtr.Zero, IntPtr.Zero, SendMessageTimeoutFlags.SMTO_NORMAL, 1000, result1)
    End Sub

#End Region

#Region "Setbackground"

    ''' <summary>
    ''' Win32 SystemParametersInfo, with the string argument marshalled according to CharSet.Auto.
    ''' </summary>
    <DllImportAttribute("user32.dll", CharSet:=CharSet.Auto)>
    Private Shared Function SystemParametersInfo(ByVal uiAction As UInt32,
                                                ByVal uiParam As UInt32,
                                                ByVal pvParam As String,
                                                ByVal fWinIni As UInt32) As Int32
    End Function

    ''' <summary>
    ''' The action code for setting the desktop wallpaper. SPIF_UPDATEINIFILE makes the change
    ''' persist in the user profile.
    ''' </summary>
    Private Shared SPI_SETDESKWALLPAPER As UInt32 = &H14
    Private Shared SPIF_UPDATEINIFILE As UInt32 = &H1
    Dim imageFileName As String = "c:\sample.bmp"

    ''' <summary>
    ''' 设置桌面背景图片
    ''' </summary>
    ''' <param name="filename"></param>
    ''' <remarks></remarks>
    Public Sub SetImage(ByVal filename As String)

        ' Sets the wallpaper to the filename argument. The returned value is not examined.
        SystemParametersInfo(SPI_SETDESKWALLPAPER,
                               0,
                               filename,
                               SPIF_UPDATEINIFILE)
    End Sub

#End Region

#Region "ForceIP"

    ''' <summary>
    ''' Applies the values entered in the ForceIP panel to the first selected row, according to its
    ''' type. On success the row shows the new values and the panel closes.
    ''' </summary>
    Private Sub CtlICamForceIP1_ConfirmEvent(ip As String, mask As String, gateway As String) Handles CtlICamForceIP1.ConfirmEvent

        ' Stays False for type 0, which has no action here, and for failed changes.
        Dim modifyFlag As Boolean = False

        If CDgvSADPList.SelectedRows.Count > 0 Then
            Dim row As DataGridViewRow = CDgvSADPList.SelectedRows(0)
            Select Case CInt(row.Cells(SADPInfoColumnEnum.type.ToString).Value)

                Case 0  'SADP

                Case 1  '热成像

                    ' The Tag holds the structure stored when the row was filled, and its
                    ' stDevInfo member goes to ICamNetworkModify.
                    Dim icaminfo As ClsICamCtrl.ICamInfoStructure = CType(row.Tag, ClsICamCtrl.ICamInfoStructure)
                    modifyFlag = ICamNetworkModify(icaminfo.stDevInfo, ip, mask, gateway)
                    ' Relists cameras so the next grid refresh reflects the library's current
                    ' view.
                    EnumDevices()

                Case 2  'AID
                    Dim macAddress As String = row.Cells(SADPInfoColumnEnum.mac.ToString).Value
                    Dim oldip As String = row.Cells(SADPInfoColumnEnum.ip.ToString).Value

                    'TCP修改有问题所以走UDP模式通过MAC定位修改
                    modifyFlag = True
                    ' The row is updated right away as if the change worked. Sending the change is
                    ' left to the event's handler, and the next AID search refreshes the row.
                    RaiseEvent AidNetworkModifyEvent(macAddress, oldip, ip, mask, gateway)    'UDP修改

                Case 3  'J-Tech 中安的 SN唯一
                    Dim icaminfo As ClsICamCtrl.ICamInfoStructure = CType(row.Tag, ClsICamCtrl.ICamInfoStructure)
                    Dim result As Integer = ClsChinaVision.CameraGigeSetIp(icaminfo.sdkCameraDevInfo, ip, mask, gateway, True)
                    '成功或IP相同
                    modifyFlag = (result = ClsChinaVision.CAMERA_STATUS_SUCCESS OrElse result = -2)
                    ' Relists cameras after the attempt, whether it succeeded or not.
                    EnumDevices()

            End Select

            If modifyFlag Then
                row.Cells(SADPInfoColumnEnum.ip.ToString).Value = ip
                row.Cells(SADPInfoColumnEnum.subnet_mask.ToString).Value = mask
                row.Cells(SADPInfoColumnEnum.ipv4_gateway.ToString).Value = gateway
                PlIndCamForceIP.Visible = False
                PlSADPList.Enabled = True
            Else
                ' On failure the panel stays open for another try. If the worker is not already
                ' busy, it waits 500 ms, and its completion handler reruns the AID search and
                ' refreshes the grid.
                If Not m_BWDelayTasks.IsBusy Then m_BWDelayTasks.RunWorkerAsync()
            End If
        End If
    End Sub

    ''' <summary>
    ''' 普通IPC修改IP地址位置
    ''' </summary>
    ''' <param name="icaminfo"></param>
    ''' <param name="ip"></param>
    ''' <param name="subnetMask"></param>
    ''' <param name="gateway"></param>
    ''' <remarks></remarks>
    Private Function ICamNetworkModify(ByVal icaminfo As ClsMvCamCtrl.MV_CC_DEVICE_INFO,
                                       ByVal ip As String,
                                       ByVal subnetMask As String,
                                       ByVal gateway As String) As Boolean

        'IP
        Dim iparr() As String = Split(ip, ".")
        Dim ipaddress As UInt32 = Convert.ToUInt32(Hex(iparr(0)).PadLeft(2, "0") +
                                                    Hex(iparr(1)).PadLeft(2, "0") +
                                                    Hex(iparr(2)).PadLeft(2, "0") +
                                                    Hex(iparr(3)).PadLeft(2, "0"), 16)

        'Subnetmask
        Dim subnetmaskarr() As String = Split(subnetMask, ".")
        Dim subnetmaskaddress As UInt32 = Convert.ToUInt32(Hex(subnetmaskarr(0)).PadLeft(2, "0") +
                                                            Hex(subnetmaskarr(1)).PadLeft(2, "0") +
                                                            Hex(subnetmaskarr(2)).PadLeft(2, "0") +
                                                            Hex(subnetmaskarr(3)).PadLeft(2, "0"), 16)

        'GateWay
        Dim gatewayarr() As String = Split(gateway, ".")
        Dim gatewayaddress As UInt32 = Convert.ToUInt32(Hex(gatewayarr(0)).PadLeft(2, "0") +
                                                        Hex(gatewayarr(1)).PadLeft(2, "0") +
                                                        Hex(gatewayarr(2)).PadLeft(2, "0") +
                                                        Hex(gatewayarr(3)).PadLeft(2, "0"), 16)
        ' A ClsICamCtrl instance is created for the selected device record before the new IP is
        ' forced.
        Dim icam As New ClsICamCtrl
        icam.CreateDevice(icaminfo)
        Dim ret As Int32 = icam.GIGE_ForceIpEx(ipaddress, subnetmaskaddress, gatewayaddress)

        ' Only MV_OK counts as success. Any other code is looked up as error text and shown to the
        ' user.
        If ret = ClsMvCamCtrl.MV_OK Then
            Return True
        Else
            ' The language key is the hexadecimal form of ret. A negative Int32 prints as eight
            ' hex digits.
            Dim errorstring As String = G_LangWK.GetUnit("sdk").GetUnit("MvCameraControl").GetUnit("ErrorCode").GetUnit(Hex(ret)).GetText
            MireRen.ModAppCtl.SysMsgBox(errorstring, vbOKOnly + vbInformation, G_MSG_TITLE)
            Return False
            '0x800300AE - 0x800300AF 不是子网IP地址(Invalid subnet IP address)	新的子网地址
            '0x800300B0 - 0x800300B1 不是有效的默认网关(Invalid default gateway)	新的网关地址
            '0x800300B2 - 0x800300B3 不是子网掩码(Invalid subnet mask)	新的子网掩码
        End If

    End Function

    ''' <summary>
    ''' Closes the panel and re-enables the list without touching the row.
    ''' </summary>
    Private Sub CtlICamForceIP1_CancelEvent() Handles CtlICamForceIP1.CancelEvent
        PlIndCamForceIP.Visible = False
        PlSADPList.Enabled = True
    End Sub
#End Region

#Region "重新给CDgvSADPList 编号"
    ''' <summary>
    ''' Numbers rows by position, so index 0 becomes "001" and index 11 becomes "012". This
    ''' overwrites the provisional ids set while filling the grid.
    ''' </summary>
    Private Sub SetCDgvSADPListID()
        For Each GridRow As DataGridViewRow In CDgvSADPList.Rows
            Try
                ' Errors on a row are skipped, so one bad row does not stop the numbering of the
                ' rows after it.
                GridRow.Cells(SADPInfoColumnEnum.id.ToString).Value = (GridRow.Index + 1).ToString.PadLeft(3, "0")
            Catch ex As Exception
                Continue For
            End Try
        Next

    End Sub

#End Region

    Private Sub m_BWDelayTasks_DoWork(sender As Object, e As DoWorkEventArgs) Handles m_BWDelayTasks.DoWork
        ' Runs on a pool thread and only provides the delay before the completion handler.
        Threading.Thread.Sleep(500)
    End Sub

    Private Sub m_BWDelayTasks_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles m_BWDelayTasks.RunWorkerCompleted
        ' The worker was created on the UI thread, so this completion handler runs there and can
        ' touch the grid directly.
        RaiseEvent AidSearchEvent()
        AddDeviceInfoToSADPList()
    End Sub

    Private Sub CDgvSADPList_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles CDgvSADPList.CellClick

    End Sub

    ''' <summary>
    ''' 用户控件自适应大小
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CtlSADPList_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Repositions the login control only while it is visible, using integer division. For
        ' example, a panel width of 800 and a control width of 300 give Left 250, and heights of
        ' 600, 200 and a 40 top bar give Top 180.
        If CtlIPCLogin1.Visible Then
            CtlIPCLogin1.Left = (PlSADPList.Width - CtlIPCLogin1.Width) \ 2
            CtlIPCLogin1.Top = (PlSADPList.Height - CtlIPCLogin1.Height - PlSADPTop.Height) \ 2
        End If
    End Sub
End Class
