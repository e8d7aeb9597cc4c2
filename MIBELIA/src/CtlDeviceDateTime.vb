''' <summary>
''' Shows a device's local and UTC clock in two date-time controls, either read from a device
''' object's ONVIF system date and time or fetched from a logged-in device through ClsHCNet native
''' calls. The native path copies TimeConfig into unmanaged memory, has the device fill it, and
''' reads it back into TimeConfig before formatting it for the local-time control.
''' </summary>
Public Class CtlDeviceDateTime
    Public Property TimeConfig() As ClsHCNet.NET_DVR_TIME

    Public Sub LoadDeviceTime(devInfo As ClsDBDevices.DBDeviceInfo)
        ' Without ONVIF data both controls keep their current values.
        If devInfo.ONVIF IsNot Nothing Then
            CDtLocalDateTime.Value = devInfo.ONVIF.DeviceManagement.SystemDateAndTime.LocalDateTime
            CDUTCDateTime.Value = devInfo.ONVIF.DeviceManagement.SystemDateAndTime.UTCDateTime
        End If
    End Sub

    Public Sub LoadDeviceTime(loginID As Integer)
        Dim buffersize As UInt32 = 0

        Dim mSize As Integer = System.Runtime.InteropServices.Marshal.SizeOf(TimeConfig)
        Dim TimeConfigPointer As IntPtr = System.Runtime.InteropServices.Marshal.AllocHGlobal(mSize)

        Dim deviceTime As String = ""
        Dim lastError As UInt32 = 0
        System.Runtime.InteropServices.Marshal.StructureToPtr(TimeConfig, TimeConfigPointer, False)
        ' On failure the device's error text is shown and TimeConfig and the controls stay
        ' unchanged.
        If Not ClsHCNet.NET_DVR_GetDVRConfig(loginID, 118, -1, TimeConfigPointer, CUInt(mSize), buffersize) Then

            lastError = ClsHCNet.NET_DVR_GetLastError()
            Dim errPtr As IntPtr = ClsHCNet.NET_DVR_GetErrorMsg(lastError)
            Dim errMsg As String = System.Runtime.InteropServices.Marshal.PtrToStringAnsi(errPtr)
            MessageBox.Show(errMsg)
        Else

            TimeConfig = Runtime.InteropServices.Marshal.PtrToStructure(TimeConfigPointer, GetType(ClsHCNet.NET_DVR_TIME))
            ' Fields are joined without zero padding, so month 5 gives "5", and the string is
            ' parsed by Convert.ToDateTime under the current culture.
            deviceTime = Convert.ToString(TimeConfig.dwYear) + "-" +
                Convert.ToString(TimeConfig.dwMonth) + "-" +
                Convert.ToString(TimeConfig.dwDay) + " " +
                Convert.ToString(TimeConfig.dwHour) + ":" +
                Convert.ToString(TimeConfig.dwMinute) + ":" +
                Convert.ToString(TimeConfig.dwSecond)
            ' Only the local-time control is set on this path; the UTC control is left as it was.
            CDtLocalDateTime.Value = Convert.ToDateTime(deviceTime)
        End If
        ' The unmanaged buffer is released after either branch.
        System.Runtime.InteropServices.Marshal.FreeHGlobal(TimeConfigPointer)
    End Sub

    Public Sub SetLang()
        Dim uL As GSLang.ClsLangUnit = G_LangWK.GetUnit("controls").GetUnit("CtlDeviceDateTime")
        CDtLocalDateTime.CaptionL = uL.GetUnit("CDtLocalDateTime").GetText()
        CDUTCDateTime.CaptionL = uL.GetUnit("CDUTCDateTime").GetText()
    End Sub

End Class
