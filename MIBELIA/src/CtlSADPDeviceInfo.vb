' Shows one device's identity and network settings in a user control and sends edited settings
' back through ClsSADP. A caller fills the fields with LoadDeviceInfo, which also makes the panel
' visible. BtnModify_Click then packs the text boxes into a fixed-layout SADP_DEV_NET_PARAM and
' submits it with the MAC address and admin password. The host learns the outcome, or a cancel,
' through the two events rather than this control acting on it. SetLang relabels the controls from
' the G_LangWK language tree.
Imports System.Runtime.InteropServices

Public Class CtlSADPDeviceInfo

    ''' <summary>
    ''' Raised only by BtnCancel; closing or hiding the control is left to the handler.
    ''' </summary>
    Public Event CancelClickEvent()

    ''' <summary>
    ''' Carries the parameters that were sent, not what the device returned, plus whether the modify
    ''' call reported success.
    ''' </summary>
    Public Event DeviceModifiedEvent(ByVal macAddress As String, ByVal devNetParam As ClsSADP.SADP_DEV_NET_PARAM, ByVal modifiedSuccess As Boolean)

    ''' <summary>
    ''' All values arrive as strings and are shown unchanged; the panel stays hidden until this
    ''' runs.
    ''' </summary>
    Public Sub LoadDeviceInfo(ByVal mac As String, ByVal softwareVersion As String,
                              ByVal serialNumber As String, ByVal ip As String, ByVal port As String, ByVal subnetMask As String,
                              ByVal gateway As String, ByVal ipv6 As String, ByVal ipv6Gateway As String,
                              ByVal ipv6SubnetPrefixLen As String, ByVal httpPort As String)
        CTxtMACAddress.Text = mac
        CTxtSoftwareVersion.Text = softwareVersion
        CTxtSerialNumber.Text = serialNumber

        CTxtIP.Text = ip
        CTxtPort.Text = port
        CTxtSubnetMask.Text = subnetMask
        CTxtGateway.Text = gateway

        CTxtIPv6.Text = ipv6
        CTxtGatewayIPv6.Text = ipv6Gateway
        CTxtIPv6SubnetPrefixLength.Text = ipv6SubnetPrefixLen

        CTxtHttpPort.Text = httpPort

        Me.plDeviceInfo.Visible = True
    End Sub

    Private Sub BtnModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnModify.Click
        Dim errMsg As String
        Dim defNetParam As New ClsSADP.SADP_DEV_NET_PARAM
        Dim retNetParam As New ClsSADP.SADP_DEV_RET_NET_PARAM
        ' The size of the return structure is passed as its buffer length, so it must be taken
        ' from the same type that is handed to the call.
        Dim dataLen As UInteger = CUInt(Marshal.SizeOf(Of ClsSADP.SADP_DEV_RET_NET_PARAM)(retNetParam))
        ' The MAC text is the key that tells the modify call which device to change.
        Dim macAddress As String = Trim(CTxtMACAddress.Text)
        Dim adminPwd As String = Trim(CTxtAdminPWD.Text)

        ' The address fields are fixed-size byte buffers, with 16 bytes for IPv4 and 128 for IPv6.
        ' Unused trailing bytes stay zero and end the string. ASCII text longer than the buffer
        ' makes CopyTo throw, and non-ASCII characters are encoded as '?'.
        Dim strByteArray As Byte() = New Byte(16 - 1) {}
        System.Text.Encoding.ASCII.GetBytes(Trim(CTxtIP.Text)).CopyTo(strByteArray, 0)
        defNetParam.szIPv4Address = strByteArray
        ' The port text is converted implicitly to the numeric field, so non-numeric text raises
        ' InvalidCastException before any device call.
        defNetParam.wPort = CTxtPort.Text
        strByteArray = New Byte(16 - 1) {}
        For i As Integer = 0 To 15
            strByteArray(i) = 0
        Next
        System.Text.Encoding.ASCII.GetBytes(Trim(CTxtSubnetMask.Text)).CopyTo(strByteArray, 0)
        defNetParam.szIPv4SubNetMask = strByteArray
        strByteArray = New Byte(16 - 1) {}
        For i As Integer = 0 To 15
            strByteArray(i) = 0
        Next
        System.Text.Encoding.ASCII.GetBytes(Trim(CTxtGateway.Text)).CopyTo(strByteArray, 0)
        defNetParam.szIPv4Gateway = strByteArray
        strByteArray = New Byte(128 - 1) {}
        For i As Integer = 0 To 127
            strByteArray(i) = 0
        Next
        System.Text.Encoding.ASCII.GetBytes(Trim(CTxtIPv6.Text)).CopyTo(strByteArray, 0)
        defNetParam.szIPv6Address = strByteArray
        strByteArray = New Byte(128 - 1) {}
        For i As Integer = 0 To 127
            strByteArray(i) = 0
        Next
        System.Text.Encoding.ASCII.GetBytes(Trim(CTxtGatewayIPv6.Text)).CopyTo(strByteArray, 0)
        defNetParam.szIPv6Gateway = strByteArray
        ' Same implicit conversion as the ports: for example "64" becomes 64, while empty text
        ' throws.
        defNetParam.byIPv6MaskLen = CTxtIPv6SubnetPrefixLength.Text
        defNetParam.wHttpPort = CTxtHttpPort.Text
        ' IIf returns Object, so the 1 or 0 is converted on assignment to the byte field.
        defNetParam.byDhcpEnable = IIf(Me.ChkEnableDHCP.Checked, 1, 0)
        defNetParam.dwSDKOverTLSPort = 0 'Not applicable
        ' The 122-byte reserved block fills out the structure's fixed size and is sent as all
        ' zeros.
        strByteArray = New Byte(122 - 1) {}
        For i As Integer = 0 To 121
            strByteArray(i) = 0
        Next
        defNetParam.byRes = strByteArray

        ' A return of 1 counts as success; any other value reads the library's last error message,
        ' shows it, and reports failure.
        If ClsSADP.SADP_ModifyDeviceNetParam_V40(macAddress, adminPwd, defNetParam, retNetParam, dataLen) = 1 Then
            RaiseEvent DeviceModifiedEvent(macAddress, defNetParam, True)
        Else
            errMsg = ClsSADP.SADP_GetLastErrorMsg()
            MsgBox(errMsg, MsgBoxStyle.Information, G_MSG_TITLE)
            RaiseEvent DeviceModifiedEvent(macAddress, defNetParam, False)
        End If
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles BtnCancel.Click
        RaiseEvent CancelClickEvent()
    End Sub

    Private Sub BtnMACAddressCopy_Click(sender As Object, e As EventArgs) Handles BtnMACAddressCopy.Click
        ' Clipboard.SetText throws on an empty string, so copying an empty field raises an
        ' exception.
        Clipboard.SetText(CTxtMACAddress.Text)
    End Sub

    Private Sub BtnSoftwareVersionCopy_Click(sender As Object, e As EventArgs) Handles BtnSoftwareVersionCopy.Click
        Clipboard.SetText(CTxtSoftwareVersion.Text)
    End Sub

    Private Sub BtnSerialNumberCopy_Click(sender As Object, e As EventArgs) Handles BtnSerialNumberCopy.Click
        Clipboard.SetText(CTxtSerialNumber.Text)
    End Sub


    ''' <summary>
    ''' 设置本窗体/控件及其下属所有控件的语言文本
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetLang()
        ' Each caption is looked up under controls/ctlSADPDeviceInfo, nested to mirror the group
        ' boxes on the form.
        Me.GrpNetworkInfo.Text = G_LangWK.GetUnit("controls").GetUnit("ctlSADPDeviceInfo").GetUnit("GrpNetworkInfo").GetText()
        Me.GrpIPv4.Text = G_LangWK.GetUnit("controls").GetUnit("ctlSADPDeviceInfo").GetUnit("GrpNetworkInfo").GetUnit("GrpIPv4").GetText()
        CTxtIP.CaptionL = G_LangWK.GetUnit("controls").GetUnit("ctlSADPDeviceInfo").GetUnit("GrpNetworkInfo").GetUnit("GrpIPv4").GetUnit("CTxtIP").GetText()
        CTxtSubnetMask.CaptionL = G_LangWK.GetUnit("controls").GetUnit("ctlSADPDeviceInfo").GetUnit("GrpNetworkInfo").GetUnit("GrpIPv4").GetUnit("CTxtSubnetMask").GetText()
        CTxtGateway.CaptionL = G_LangWK.GetUnit("controls").GetUnit("ctlSADPDeviceInfo").GetUnit("GrpNetworkInfo").GetUnit("GrpIPv4").GetUnit("CTxtGateway").GetText()

        Me.GrpIPv6.Text = G_LangWK.GetUnit("controls").GetUnit("ctlSADPDeviceInfo").GetUnit("GrpNetworkInfo").GetUnit("GrpIPv6").GetText()
        CTxtIPv6.CaptionL = G_LangWK.GetUnit("controls").GetUnit("ctlSADPDeviceInfo").GetUnit("GrpNetworkInfo").GetUnit("GrpIPv6").GetUnit("CTxtIPv6").GetText()
        CTxtIPv6SubnetPrefixLength.CaptionL = G_LangWK.GetUnit("controls").GetUnit("ctlSADPDeviceInfo").GetUnit("GrpNetworkInfo").GetUnit("GrpIPv6").GetUnit("CTxtIPv6SubnetPrefixLength").GetText()
        CTxtGatewayIPv6.CaptionL = G_LangWK.GetUnit("controls").GetUnit("ctlSADPDeviceInfo").GetUnit("GrpNetworkInfo").GetUnit("GrpIPv6").GetUnit("CTxtGatewayIPv6").GetText()

        CTxtAdmin.CaptionL = G_LangWK.GetUnit("controls").GetUnit("ctlSADPDeviceInfo").GetUnit("GrpNetworkInfo").GetUnit("CTxtAdmin").GetText()
        CTxtAdminPWD.CaptionL = G_LangWK.GetUnit("controls").GetUnit("ctlSADPDeviceInfo").GetUnit("GrpNetworkInfo").GetUnit("CTxtAdminPWD").GetText()

        BtnModify.Text = G_LangWK.GetUnit("controls").GetUnit("ctlSADPDeviceInfo").GetUnit("BtnModify").GetText()
        BtnCancel.Text = G_LangWK.GetUnit("controls").GetUnit("ctlSADPDeviceInfo").GetUnit("BtnCancel").GetText()
    End Sub
End Class
