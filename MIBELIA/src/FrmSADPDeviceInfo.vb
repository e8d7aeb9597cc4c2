' Hosts a device network-settings control in a window. LoadDeviceInfo forwards the device's
' current values, all as strings, to the control, and DeviceModifiedEvent passes on the control's
' result. Only a successful change is passed on and closes the window; a failure leaves it open,
' and cancel closes it without raising anything.
Imports NorneTia
Public Class FrmSADPDeviceInfo

    Public Event DeviceModifiedEvent(macAddress As String, devNetParam As ClsSADP.SADP_DEV_NET_PARAM, modifiedSuccess As Boolean)
    Public Sub LoadDeviceInfo(mac As String, softwareVersion As String, serialNumber As String, ip As String, port As String, subnetMask As String, gateway As String, ipv6 As String, ipv6Gateway As String, ipv6SubnetPrefixLen As String, httpPort As String)
        CtlSADPDeviceInfo1.LoadDeviceInfo(mac, softwareVersion, serialNumber, ip, port, subnetMask, gateway, ipv6, ipv6Gateway, ipv6SubnetPrefixLen, httpPort)
    End Sub

    Private Sub CtlSADPDeviceInfo1_DeviceModifiedEvent(macAddress As String, devNetParam As ClsSADP.SADP_DEV_NET_PARAM, modifiedSuccess As Boolean) Handles CtlSADPDeviceInfo1.DeviceModifiedEvent
        If modifiedSuccess Then
            ' The modifiedSuccess value is always True here.
            RaiseEvent DeviceModifiedEvent(macAddress, devNetParam, modifiedSuccess)
            Me.Close()
        End If
    End Sub

    Private Sub CtlSADPDeviceInfo1_CancelClickEvent() Handles CtlSADPDeviceInfo1.CancelClickEvent
        Me.Close()
    End Sub

    Public Sub SetLang()
        Me.Text = G_LangWK.GetUnit("forms").GetUnit("FrmSADPDeviceInfo").GetText()
        CtlSADPDeviceInfo1.SetLang()
    End Sub

End Class
