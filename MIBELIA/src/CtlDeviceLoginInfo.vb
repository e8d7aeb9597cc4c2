' Collects the connection details of one device in a form and hands them to the host through
' events instead of saving them itself. Init fills the type list, SetLang then replaces every
' caption and every type item's text from the language tree, and LoadDeviceInfo fills the fields.
' SetLang must run before the Action setter and before LoadDeviceInfo, since it overwrites the OK
' button text and the TpIP caption that they set. Picking a type updates m_DeviceType and the
' visible rows, and that value decides which checks the OK handler runs before it raises
' DeviceAdded or DeviceModify.
Option Compare Text
Option Strict Off
Option Explicit On

Imports GSLang
Imports MireRen.ModAppCtl
Imports NorneTia.ModStr
Imports GSDBLib

Public Class CtlDeviceLoginInfo

    ''' <summary>
    ''' AddNew is 0 and Modify is 1, so an m_Action that was never set counts as AddNew.
    ''' </summary>
    Public Enum ActionEnum
        AddNew
        Modify
    End Enum

    ''' <summary>
    ''' The members take the default values 0 to 7, from SerialNumber = 0 through UpdateTime = 7.
    ''' </summary>
    Private Enum AidColumnEnum
        SerialNumber
        IP
        Mask
        Gateway
        Port
        Mac
        Status
        UpdateTime
    End Enum

    ' 添加设备事件
    Public Event DeviceAdded(ByVal devicename As String, ByVal mac As String, ByVal ip As String,
                             ByVal port As Integer, ByVal sn As String, ByVal username As String,
                             ByVal password As String)

    ' 修改设备事件
    Public Event DeviceModify(ByVal devicename As String, ByVal mac As String, ByVal ip As String, ByVal port As Integer,
                              ByVal sn As String, ByVal username As String, ByVal password As String)

    Public Event CancelButtonClicked()

    ' 多语言: 添加
    Dim m_StrLangAdd As String

    ' 多语言：修改
    Dim m_StrLangModify As String

    ' 设备类型
    Dim m_DeviceType As ClsDBDevices.DeviceTypeEnum
    ''' <summary>
    ''' Decides the OK button caption, whether the duplicate-name check runs, and which of the two
    ''' events the OK handler raises.
    ''' </summary>
    Dim m_Action As ActionEnum


    Public Property Action() As ActionEnum
        Get
            Action = m_Action
        End Get

        Set(ByVal value As ActionEnum)
            ' The caption texts come from SetLang, so before SetLang has run the button gets an
            ' empty caption.
            m_Action = value

            ' 标记文字 添加 或 修改
            ' 添加
            If m_Action = ActionEnum.AddNew Then
                BtnOK.Text = m_StrLangAdd
                ' 修改
            ElseIf m_Action = ActionEnum.Modify Then
                BtnOK.Text = m_StrLangModify
            End If
        End Set
    End Property

    ''' <summary>
    ''' 设置并获取设备类型。
    ''' </summary>
    Public Property DeviceType() As ClsDBDevices.DeviceTypeEnum
        Get
            DeviceType = m_DeviceType
        End Get

        Set(ByVal value As ClsDBDevices.DeviceTypeEnum)
            m_DeviceType = value
            ' The combo item values are the enum's numbers as strings (see Init), so the value has
            ' to be converted the same way with CStr to match an item.
            CCboDevType.SelectedValue = CStr(m_DeviceType)
        End Set
    End Property
    ' 添加设置或修改控件的按钮隐藏功能
    Public Property ShowButton As Boolean
        Get
            Return PlButton.Visible
        End Get
        Set(value As Boolean)
            PlButton.Visible = value
        End Set
    End Property



    ''' <summary>
    ''' Item texts here are placeholders; SetLang replaces each one by looking up the item's value,
    ''' so Init should run before SetLang.
    ''' </summary>
    Public Sub Init()

        CCboDevType.Items.Clear()

        ' 设备类型
        ' IP摄像机
        CCboDevType.AddItem("网络摄像机", CStr(ClsDBDevices.DeviceTypeEnum.IPC), -1)
        ' 工业相机
        CCboDevType.AddItem("工业相机", CStr(ClsDBDevices.DeviceTypeEnum.ICAM), -1)
        ' 工业相机
        CCboDevType.AddItem("ChinaVision工业相机", CStr(ClsDBDevices.DeviceTypeEnum.CNICAM), -1)

        ' Index 0 is the first item added, the IPC entry.
        If CCboDevType.Items.Count > 0 Then CCboDevType.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' For an AID device the type list is locked to an AID entry, which is taken from the language
    ''' tree. For any other type that entry is removed and the list is unlocked. The remaining
    ''' arguments are copied into the fields, with deviceid kept in the name box's Tag.
    ''' </summary>
    Public Sub LoadDeviceInfo(ByVal pointname As String, ByVal deviceid As Integer, ByVal devicename As String, ByVal mac As String,
                             ByVal ip As String, ByVal port As Integer, ByVal sn As String, ByVal username As String, ByVal password As String)

        Dim mypar As ClsLangUnit

        mypar = G_LangWK.GetUnit("controls").GetUnit("CtlDeviceLoginInfo")

        ' 设备类型
        If m_DeviceType = ClsDBDevices.DeviceTypeEnum.AID Then
            CCboDevType.AddItem(mypar.GetUnit("CCboDevType").GetUnit(CStr(ClsDBDevices.DeviceTypeEnum.AID)).GetText(), CStr(ClsDBDevices.DeviceTypeEnum.AID), -1)
            CCboDevType.SelectedValue = CStr(ClsDBDevices.DeviceTypeEnum.AID)
            CCboDevType.Enabled = False
        Else
            CCboDevType.RemoveItem(CStr(ClsDBDevices.DeviceTypeEnum.AID))
            CCboDevType.Enabled = True
        End If

        ' The caption is the translated prefix followed by pointname. If SetLang runs afterwards,
        ' it resets the caption to the prefix alone.
        TpIP.Text = mypar.GetUnit("tpIP").GetText & pointname
        CTxtDevName.Text = devicename
        ' Tag carries the id on to the AID duplicate-name check in the OK handler.
        CTxtDevName.Tag = deviceid
        CTxtMAC.Text = mac
        CTxtIP.Text = ip
        CTxtPort.Text = port
        CTxtUsername.Text = username
        CTxtPassword.Text = password
        CTxtSN.Text = sn
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, which gets a message and the
    ''' focus. The order is name, then duplicate name (AddNew only), then IP, then port and username
    ''' (IPC only). An optional test login follows, and then the event matching Action is raised.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOK.Click

        Dim strname As String
        Dim strmsg As String

        ' 测试设备名称
        If CTxtDevName.Text.Trim = "" Then
            ' The message is the field's own caption followed by shared message 00023, so one text
            ' serves every required field.
            strname = CTxtDevName.CaptionL & G_LangWK.GetUnit("msgs").GetUnit("00023").GetText
            SysMsgBox(strname, MsgBoxStyle.Information, G_MSG_TITLE)
            CTxtDevName.Focus()
            Exit Sub
        End If

        ' 设备已存在
        If m_Action = ActionEnum.AddNew Then

            ' AID names are checked together with the device id from Tag, while other types are
            ' checked by name alone. Under Modify neither check runs, so a device can keep its
            ' current name.
            If m_DeviceType = ClsDBDevices.DeviceTypeEnum.AID Then

                If G_Aids.ContainsAidName(CTxtDevName.Tag, CTxtDevName.Text.Trim) Then
                    strmsg = G_LangWK.GetUnit("msgs").GetUnit("00024").GetText
                    SysMsgBox(strmsg, MsgBoxStyle.Information, G_MSG_TITLE)
                    CTxtDevName.Focus()
                    CTxtDevName.SelectAll()
                    Exit Sub
                End If

            Else
                If G_Devices.ContainsDeviceName(CTxtDevName.Text.Trim) Then
                    strmsg = G_LangWK.GetUnit("msgs").GetUnit("00024").GetText
                    SysMsgBox(strmsg, MsgBoxStyle.Information, G_MSG_TITLE)
                    CTxtDevName.Focus()
                    CTxtDevName.SelectAll()
                    Exit Sub
                End If
            End If
        End If

        ' 测试设备IP
        If CTxtIP.Text.Trim = "" Then
            strname = CTxtIP.CaptionL & G_LangWK.GetUnit("msgs").GetUnit("00023").GetText
            SysMsgBox(strname, MsgBoxStyle.Information, G_MSG_TITLE)
            CTxtIP.Focus()
            Exit Sub
        End If

        ' 测试设备端口
        If m_DeviceType = ClsDBDevices.DeviceTypeEnum.IPC Then
            If CTxtPort.Text.Trim = "" Then
                strname = CTxtPort.CaptionL & G_LangWK.GetUnit("msgs").GetUnit("00023").GetText
                SysMsgBox(strname, MsgBoxStyle.Information, G_MSG_TITLE)
                CTxtPort.Focus()
                Exit Sub
            End If
        End If

        ' 设备用户名
        If m_DeviceType = ClsDBDevices.DeviceTypeEnum.IPC Then
            If CTxtUsername.Text.Trim = "" Then
                strname = CTxtUsername.CaptionL & G_LangWK.GetUnit("msgs").GetUnit("00023").GetText
                SysMsgBox(strname, MsgBoxStyle.Information, G_MSG_TITLE)
                CTxtUsername.Focus()
                Exit Sub
            End If

        End If

        ' Within this method newDevice only holds the test-login handle and the per-type defaults;
        ' the events below carry the field values instead.
        Dim newDevice As New ClsDBDevices.DBDeviceInfo

        ' 设备名称
        Dim strdname As String = CTxtDevName.Text

        ' 端口
        Dim port As Integer = CTxtPort.Text.Trim()

        ' 设备地址
        Dim strMac As String = CTxtMAC.Text

        ' 设备地址
        Dim devip As String = CTxtIP.Text.Trim

        ' 设备类型
        Dim devtype As Integer = CInt(CCboDevType.SelectedValue)

        ' 设备序列号
        Dim strsn As String = CTxtSN.Text.Trim

        ' 用户账号
        Dim strUsername As String = CTxtUsername.Text

        ' 用户密码
        Dim strPassword As String = CTxtPassword.Text

        ' Only IPC devices can be test-logged-in, and only when ChkVerify is ticked; other types
        ' skip straight to the event.
        If m_DeviceType = ClsDBDevices.DeviceTypeEnum.IPC Then
            ' 测试設備

            ' 登录id
            Dim loginid As Integer = (-1)
            ' HCLoginDevice fills err when the login fails, and that text is shown to the user as
            ' is.
            Dim err As String = ""

            If ChkVerify.Checked Then

                ' IP摄像机测试登录
                newDevice.LoginID = HCLoginDevice(CTxtIP.Text.Trim, Integer.Parse(CTxtPort.Text.Trim), CTxtUsername.Text, CTxtPassword.Text, Nothing, err)

                ' 登录成功
                If newDevice.LoginID >= 0 Then

                    ' 登出
                    If loginid < 0 Then
                        ' loginid stays -1, so this runs every time the login succeeds. The
                        ' session was opened only for the test and is closed at once.
                        ClsHCNet.NET_DVR_Logout_V30(newDevice.LoginID)
                    End If

                Else
                    ' 显示返回的错误
                    SysMsgBox(err, MsgBoxStyle.Information, G_MSG_TITLE)
                    ' A failed test login stops here, and no event is raised.
                    Exit Sub
                End If


            End If

        ElseIf m_DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM OrElse m_DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
            ' Industrial cameras have no credentials, so the name and password are blanked and the
            ' login id is set to -1 (no session).
            newDevice.DeviceType = m_DeviceType
            newDevice.UserName = ""
            newDevice.Password = ""
            ' 设置登陆id
            newDevice.LoginID = (-1)
        ElseIf m_DeviceType = ClsDBDevices.DeviceTypeEnum.AID Then
            newDevice.DeviceType = ClsDBDevices.DeviceTypeEnum.AID
            newDevice.UserName = ""
            newDevice.Password = ""
            newDevice.LoginID = (-1)
        End If

        ' The trimmed IP, serial number and port are sent on, while the name, MAC, username and
        ' password are sent as typed.
        If Action = ActionEnum.AddNew Then

            ' 通知添加设备
            RaiseEvent DeviceAdded(strdname, strMac, devip, port, strsn, strUsername, strPassword)

        ElseIf Action = ActionEnum.Modify Then

            ' 通知修改设备
            RaiseEvent DeviceModify(strdname, strMac, devip, port, strsn, strUsername, strPassword)

        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click

        RaiseEvent CancelButtonClicked()

    End Sub


    ''' <summary>
    ''' Every text comes from the "controls/CtlDeviceLoginInfo" and "commons" units. The add and
    ''' modify words are stored for the Action setter and not shown right away.
    ''' </summary>
    Public Sub SetLang()

        Dim mypar As ClsLangUnit
        Dim mycomm As ClsLangUnit

        mypar = G_LangWK.GetUnit("controls").GetUnit("CtlDeviceLoginInfo")
        mycomm = G_LangWK.GetUnit("commons")

        ' 多语言：添加
        m_StrLangAdd = mycomm.GetUnit("add").GetText

        ' 多语言：修改
        m_StrLangModify = mycomm.GetUnit("modify").GetText

        ' 设备名称  
        CCboDevType.CaptionL = mypar.GetUnit("CCboDevType").GetText
        CTxtDevName.CaptionL = mypar.GetUnit("ctxtDevName").GetText
        ' 设备地址  
        CTxtIP.CaptionL = mypar.GetUnit("ctxtIP").GetText
        ' 端口
        CTxtPort.CaptionL = mypar.GetUnit("ctxtPort").GetText
        ' 用户账号
        CTxtUsername.CaptionL = mypar.GetUnit("ctxtUsername").GetText
        ' 用户密码
        CTxtPassword.CaptionL = mypar.GetUnit("ctxtPassword").GetText

        ' 传输加密（TLS）
        ChkTLS.Text = mypar.GetUnit("ChkTLS").GetText

        ' 验证
        ChkVerify.Text = mypar.GetUnit("ChkVerify").GetText

        ' 添加/修改
        BtnOK.Text = mypar.GetUnit("btnOK").GetText
        ' 取消
        BtnCancel.Text = mypar.GetUnit("btnCancel").GetText

        ' IP/域名
        TpIP.Text = mypar.GetUnit("tpIP").GetText

        ' 设置类型
        Dim i As Integer
        ' 设备类型
        For i = 0 To CCboDevType.Items.Count - 1
            ' Each combo item is expected to be a ListItem. Its Value, the enum number as a
            ' string, is the key of the translated text under "CCboDevType".
            Dim mylst As System.Web.UI.WebControls.ListItem
            mylst = TryCast(CCboDevType.Items(i), System.Web.UI.WebControls.ListItem)
            mylst.Text = CStr(mypar.GetUnit("CCboDevType").GetUnit(mylst.Value).GetText)
            ' The changed item is written back to its slot so the combo shows the new text.
            CCboDevType.Items(i) = mylst
        Next i

    End Sub


    ''' <summary>
    ''' The selected type's number becomes m_DeviceType, the value that the OK handler's checks
    ''' depend on. The port, username, password and verify rows appear only for IPC.
    ''' </summary>
    Private Sub CCboDevType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CCboDevType.SelectedIndexChanged

        ' The MAC row is shown for an aid box only, which its MAC names; the serial-number row is
        ' hidden for every device type.
        PlMAC.Visible = (CInt(CCboDevType.SelectedValue) = ClsDBDevices.DeviceTypeEnum.AID)
        ' Hidden for every type, so whatever LoadDeviceInfo puts into the serial-number box is
        ' never shown to the user.
        PlSN.Visible = False

        m_DeviceType = CInt(CCboDevType.SelectedValue)

        ' 如果是网络摄像机
        If m_DeviceType = ClsDBDevices.DeviceTypeEnum.IPC Then
            PlPort.Visible = True
            PlUsername.Visible = True
            PlPassword.Visible = True
            PlVerify.Visible = True

            ' Each BringToFront puts that panel above the one before it, so PlVerify ends up in
            ' front of the other three.
            PlPort.BringToFront()
            PlUsername.BringToFront()
            PlPassword.BringToFront()
            PlVerify.BringToFront()

            ' 如果是工业相机
        ElseIf m_DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM OrElse m_DeviceType = ClsDBDevices.DeviceTypeEnum.AID OrElse m_DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
            ' These rows stay hidden for ICAM, AID and CNICAM, whose events still carry the
            ' username and password boxes as typed.
            PlPort.Visible = False
            PlUsername.Visible = False
            PlPassword.Visible = False
            PlVerify.Visible = False
        End If

    End Sub

End Class
