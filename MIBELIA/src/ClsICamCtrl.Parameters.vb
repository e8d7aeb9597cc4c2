' Exposes a camera's settings as properties and routes each read and write by
' m_DeviceInfo.DeviceType. CNICAM devices are driven through ClsChinaVision calls on CNICamHandle,
' and two frame-rate values also reach ICAM devices through named float nodes. Other types get a
' sentinel such as -1, 0, an empty string or Nothing, and their setters do nothing. Nearly every
' setter first calls its own getter and writes only when the device value differs, so each set
' costs an extra device read. Capability data held in m_ICam fields is handed out read-only, and
' the file ends with accessibility checks and the open and close paths that reset the handle and
' device status.
Option Compare Text
Option Explicit On
Imports System.Collections.Concurrent
Imports System.Runtime.InteropServices.Marshal

Imports System.ComponentModel
Imports System.Xml.Serialization

Imports System.Net.NetworkInformation
Imports System.Runtime.InteropServices

Partial Public Class ClsICamCtrl

#Region "摄像机信息"

#End Region

#Region "Setup"

    ''' <summary>
    ''' 获取
    ''' 设置
    ''' ISP NR2 降噪算法
    ''' </summary>
    ''' <returns></returns>
    Public Property ISPNR2Alg() As String
        Get
            ' Reads the selected NR2 algorithm over the text command channel. The command string
            ' is sent, the reply lands in sIsp, and sIsp starts empty, so an empty reply comes
            ' back as an empty string.
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then

                Dim sIsp As String = ""
                ClsChinaVision.CameraCommonCallEx(CNICamHandle, "get_isp_nr2_alg()", sIsp)
                Return sIsp
            Else
                ' An empty string, not -1, marks a device type without ISP commands.
                Return ""
            End If
        End Get
        Set(value As String)
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                ' Comparing against the getter costs one device round trip but skips a write when
                ' the name is unchanged. Under Option Compare Text this comparison ignores letter
                ' case, so a value that differs only in case counts as equal and is not sent.
                If ISPNR2Alg <> value Then
                    ' The value is spliced into the command text as it stands, with no quoting, so
                    ' setting A sends set_isp_nr2_alg(A). The empty string passed as the reply
                    ' argument means any reply is not used.
                    ClsChinaVision.CameraCommonCallEx(CNICamHandle, "set_isp_nr2_alg(" & value & ")", "")
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' 获取
    ''' 设置
    ''' ISP NR2 降噪算法参数
    ''' </summary>
    ''' <returns></returns>
    Public Property ISPNR2AlgParam() As String

    ''' <summary>
    ''' 获取
    ''' 设置
    ''' ISP NR2 降噪算法-参数 强度
    ''' </summary>
    ''' <returns></returns>
    Public Property ISPNR2AlgParamVal() As Integer
        Get
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                Dim sIsp As String = ""
                ' The command names the algorithm, read fresh from the device, and the parameter
                ' name held only in memory by ISPNR2AlgParam, separated by single spaces. With
                ' algorithm A and parameter P it becomes get_isp_nr2_alg_param(A P). While
                ' ISPNR2AlgParam is Nothing it contributes an empty segment, so callers set it
                ' before reading the strength.
                ClsChinaVision.CameraCommonCallEx(CNICamHandle, "get_isp_nr2_alg_param(" & ISPNR2Alg & " " & ISPNR2AlgParam & ")", sIsp)
                ' A reply that is not numeric, including an empty reply, is reported as 0. A true
                ' strength of 0 gives the same result.
                If IsNumeric(sIsp) Then
                    ' CInt rounds a fractional reply, so 2.5 becomes 2 and 3.5 becomes 4 under
                    ' round-half-to-even.
                    Return CInt(sIsp)
                Else
                    Return 0
                End If
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                If ISPNR2AlgParamVal <> value Then
                    ' The new strength is appended as a third space-separated field, for example
                    ' set_isp_nr2_alg_param(A P 5). The getter comparison reads the algorithm and
                    ' the strength, and this line reads the algorithm again, so a changing write
                    ' makes four device calls.
                    ClsChinaVision.CameraCommonCallEx(CNICamHandle, "set_isp_nr2_alg_param(" & ISPNR2Alg & " " & ISPNR2AlgParam & " " & value & ")", "")
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' 获取
    ''' 设置
    ''' 对比度
    ''' </summary>
    ''' <returns></returns>
    Public Property Contrast() As Integer
        Get
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                ' iContrast starts at 0 and receives the device value. The status the SDK call
                ' returns is not consulted, so whatever iContrast holds afterwards is returned,
                ' and that is 0 if the call left it untouched.
                Dim iContrast As Integer
                ClsChinaVision.CameraGetContrast(CNICamHandle, iContrast)
                Return iContrast
            Else
                ' -1 marks a device type without this setting, so callers must not treat it as a
                ' real contrast level.
                Return -1
            End If
        End Get
        Set(value As Integer)
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                If Contrast <> value Then
                    ClsChinaVision.CameraSetContrast(CNICamHandle, value)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' 获取
    ''' 设置
    ''' 锐化
    ''' </summary>
    ''' <returns></returns>
    Public Property Sharpness() As Integer
        Get
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                ' Follows the same pattern as Contrast: an out-parameter read, 0 if untouched, and
                ' -1 for other device types.
                Dim iValue As Integer
                ClsChinaVision.CameraGetSharpness(CNICamHandle, iValue)
                Return iValue
            Else
                Return -1
            End If
        End Get
        Set(value As Integer)
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                If Sharpness <> value Then
                    ClsChinaVision.CameraSetSharpness(CNICamHandle, value)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' 获取
    ''' 设置
    ''' ISP 版本
    ''' </summary>
    ''' <returns></returns>
    Public Property ISPVersion() As String
        Get
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                Dim sISPVersion As String = ""
                ' Despite the property name, the command used is get_isp_mode, and the setter
                ' sends set_isp_mode with the same string. What round-trips here is therefore the
                ' ISP mode string.
                ClsChinaVision.CameraCommonCallEx(CNICamHandle, "get_isp_mode()", sISPVersion)
                Return sISPVersion
            Else
                Return ""
            End If
        End Get
        Set(value As String)
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                ' The comparison follows Option Compare Text, so a mode string differing only in
                ' letter case is not resent.
                If ISPVersion <> value Then
                    ClsChinaVision.CameraCommonCallEx(CNICamHandle, "set_isp_mode(" & value & ")", "")
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' 获取
    ''' 设置
    ''' 白平衡手动
    ''' </summary>
    ''' <returns></returns>
    Public Property CNICamWbWinVisible() As Integer
        Get
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                Dim iWbWinVisible As Integer
                ' The visibility flag comes back as an integer through iWbWinVisible. Other device
                ' types read 0 here, unlike the -1 most properties use.
                ClsChinaVision.CameraIsWbWinVisible(CNICamHandle, iWbWinVisible)
                Return iWbWinVisible
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                ' Writes the flag only when it differs from the value just read.
                If CNICamWbWinVisible <> value Then
                    ClsChinaVision.CameraSetWbWinVisible(CNICamHandle, value)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' 获取
    ''' 设置
    ''' 白平衡手动-参数 R增益
    ''' </summary>
    ''' <returns></returns>
    Public Property RGain() As Integer
        Get
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                Dim iRGain As Integer
                Dim iGGain As Integer
                Dim iBGain As Integer
                ' The device reports all three channel gains in one call. Only red is kept here,
                ' and GGain and BGain repeat the same call for their own channel.
                ClsChinaVision.CameraGetGain(CNICamHandle, iRGain, iGGain, iBGain)
                Return iRGain
            Else
                Return -1
            End If
        End Get
        Set(value As Integer)
            Dim iRGain As Integer
            Dim iGGain As Integer
            Dim iBGain As Integer
            ' All three gains are read before writing because CameraSetGain takes the full triple.
            ' Green and blue go back exactly as read, so with the device at 100, 90, 80 and value
            ' 120 the call sends 120, 90, 80.
            ClsChinaVision.CameraGetGain(CNICamHandle, iRGain, iGGain, iBGain)
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                ' Compares with the red gain read just above rather than calling the getter, so a
                ' set costs one read instead of two.
                If iRGain <> value Then
                    ClsChinaVision.CameraSetGain(CNICamHandle, value, iGGain, iBGain)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' 获取
    ''' 设置
    ''' 白平衡手动-参数 G增益
    ''' </summary>
    ''' <returns></returns>
    Public Property GGain() As Integer
        Get
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                Dim iRGain As Integer
                Dim iGGain As Integer
                Dim iBGain As Integer
                ClsChinaVision.CameraGetGain(CNICamHandle, iRGain, iGGain, iBGain)
                Return iGGain
            Else
                Return -1
            End If
        End Get
        Set(value As Integer)
            Dim iRGain As Integer
            Dim iGGain As Integer
            Dim iBGain As Integer
            ' Uses the same read-modify-write as RGain. Red and blue are passed back unchanged
            ' while green takes value, so 100, 90, 80 with value 95 becomes 100, 95, 80.
            ClsChinaVision.CameraGetGain(CNICamHandle, iRGain, iGGain, iBGain)
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                If iGGain <> value Then
                    ClsChinaVision.CameraSetGain(CNICamHandle, iRGain, value, iBGain)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' 获取
    ''' 设置
    ''' 白平衡手动-参数 B增益
    ''' </summary>
    ''' <returns></returns>
    Public Property BGain() As Integer
        Get
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                Dim iRGain As Integer
                Dim iGGain As Integer
                Dim iBGain As Integer
                ClsChinaVision.CameraGetGain(CNICamHandle, iRGain, iGGain, iBGain)
                Return iBGain
            Else
                Return -1
            End If
        End Get
        Set(value As Integer)
            Dim iRGain As Integer
            Dim iGGain As Integer
            Dim iBGain As Integer
            ' Only blue changes here. For example, 100, 90, 80 with value 70 sends 100, 90, 70.
            ClsChinaVision.CameraGetGain(CNICamHandle, iRGain, iGGain, iBGain)
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                If iBGain <> value Then
                    ClsChinaVision.CameraSetGain(CNICamHandle, iRGain, iGGain, value)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' 获取
    ''' 设置
    ''' 饱和度
    ''' </summary>
    ''' <returns></returns>
    Public Property Saturation() As Integer
        Get
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                Dim iSaturation As Integer
                ' iSaturation keeps 0 if the SDK call does not fill it, and -1 is returned only
                ' for other device types.
                ClsChinaVision.CameraGetSaturation(CNICamHandle, iSaturation)
                Return iSaturation
            Else
                Return -1
            End If
        End Get
        Set(value As Integer)
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                If Saturation <> value Then
                    ClsChinaVision.CameraSetSaturation(CNICamHandle, value)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' 获取
    ''' 设置
    ''' 畸变校正 状态
    ''' </summary>
    ''' <returns></returns>
    Public Property LensDistortionCorrectionEnable() As Integer
        Get
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                Dim iReturn As Integer
                ' The enable flag arrives as a UInteger and is narrowed with CInt on return. The
                ' SDK status stored in iReturn is not used further.
                Dim iIsUndistortEnable As UInteger
                iReturn = ClsChinaVision.CameraGetUndistortEnable(CNICamHandle, iIsUndistortEnable)
                Return CInt(iIsUndistortEnable)
            Else
                Return -1
            End If
        End Get
        Set(value As Integer)
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                Dim iReturn As Integer
                ' The getter call in the comparison makes a device read before any write.
                If LensDistortionCorrectionEnable <> value Then
                    ' CUInt throws an OverflowException for a negative value, so a negative value
                    ' that differs from the current flag raises instead of reaching the device.
                    iReturn = ClsChinaVision.CameraSetUndistortEnable(CNICamHandle, CUInt(value))
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' 获取
    ''' 设置
    ''' 坏点校正 状态
    ''' </summary>
    ''' <returns></returns>
    Public Property DeadPixelCorrectionEnable() As Integer
        Get
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                Dim iReturn As Integer
                Dim iIsCorrect As Integer
                ' The correction flag comes back through iIsCorrect. The status in iReturn is kept
                ' but never examined.
                iReturn = ClsChinaVision.CameraGetCorrectDeadPixel(CNICamHandle, iIsCorrect)
                Return iIsCorrect
            Else
                Return -1
            End If
        End Get
        Set(value As Integer)
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                Dim iReturn As Integer
                ' Writes the flag only when it differs from the value just read.
                If DeadPixelCorrectionEnable <> value Then
                    iReturn = ClsChinaVision.CameraSetCorrectDeadPixel(CNICamHandle, value)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' 获取
    ''' 设置
    ''' 平场校正 状态
    ''' </summary>
    ''' <returns></returns>
    Public Property FlatFieldCorrectionEnable() As Integer
        Get
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                Dim iReturn As Integer
                Dim iEnabled As Integer
                ' The flat-field enable flag is read through iEnabled. iReturn is assigned but
                ' plays no part in the result.
                iReturn = ClsChinaVision.CameraFlatFieldingCorrectGetEnable(CNICamHandle, iEnabled)
                Return iEnabled
            Else
                Return -1
            End If
        End Get
        Set(value As Integer)
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                Dim iReturn As Integer
                ' Writes the flag only when it differs from the value just read.
                If FlatFieldCorrectionEnable <> value Then
                    iReturn = ClsChinaVision.CameraFlatFieldingCorrectSetEnable(CNICamHandle, value)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' 获取
    ''' 设置
    ''' 图像分辨率
    ''' </summary>
    ''' <returns></returns>
    Public Property ImageResolution() As Integer
        Get
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                ' The SDK fills a whole resolution structure, and only its iIndex field is exposed
                ' as the property value.
                Dim rcSnap As ClsChinaVision.tSdkImageResolution = Nothing
                ClsChinaVision.CameraGetImageResolution(CNICamHandle, rcSnap)
                Return rcSnap.iIndex
            Else
                Return -1
            End If
        End Get
        Set(value As Integer)
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                If ImageResolution <> value Then
                    Dim rcSnap As ClsChinaVision.tSdkImageResolution = Nothing
                    ' The current structure is fetched again and only iIndex is replaced before
                    ' writing back. Every other field therefore goes to the device as it was just
                    ' read, and the set makes three device calls: two reads and one write.
                    ClsChinaVision.CameraGetImageResolution(CNICamHandle, rcSnap)
                    rcSnap.iIndex = value
                    ClsChinaVision.CameraSetImageResolution(CNICamHandle, rcSnap)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' 获取
    ''' 设置
    ''' 色温预设
    ''' </summary>
    ''' <returns></returns>
    Public Property PresetColorTemperature() As Integer
        Get
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                Dim iTemperature As Integer
                ' The preset colour temperature number is passed through without translation in
                ' both directions.
                ClsChinaVision.CameraGetPresetClrTemp(CNICamHandle, iTemperature)
                Return iTemperature
            Else
                Return -1
            End If
        End Get
        Set(value As Integer)
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                If PresetColorTemperature <> value Then
                    ClsChinaVision.CameraSetPresetClrTemp(CNICamHandle, value)
                End If
            End If
        End Set
    End Property

#End Region

#Region "Format"

    ''' <summary>
    ''' 获取
    ''' 设置
    ''' 像素格式
    ''' </summary>
    ''' <returns></returns>
    Public Property PixelFormat() As Integer
        Get
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                Dim iMediaType As Integer
                ' The pixel format is handled as the SDK media type code and passed through
                ' untranslated in both directions.
                ClsChinaVision.CameraGetMediaType(CNICamHandle, iMediaType)
                Return iMediaType
            Else
                Return -1
            End If
        End Get
        Set(value As Integer)
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                If PixelFormat <> value Then
                    ClsChinaVision.CameraSetMediaType(CNICamHandle, value)
                End If
            End If
        End Set
    End Property

#End Region

#Region "Acquisition"
    ''' <summary>
    ''' CNICAM 获取 
    ''' 设置 
    ''' 采集模式
    ''' </summary>
    ''' <returns></returns>
    Public Property AcquisitionMode() As Integer
        Get
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                Dim iResult As Integer
                ' Acquisition mode is read and written as the device's frame-speed setting, so
                ' this property and the frame-speed SDK calls share one value.
                ClsChinaVision.CameraGetFrameSpeed(CNICamHandle, iResult)
                Return iResult
            Else
                Return -1
            End If
        End Get
        Set(value As Integer)
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                If AcquisitionMode <> value Then
                    ClsChinaVision.CameraSetFrameSpeed(CNICamHandle, value)
                End If
            End If

        End Set
    End Property

    ''' <summary>
    ''' CICAM 获取 ICAM 设置 CNICAM 设置 
    ''' 采集帧率 （IP摄像机 速率）
    ''' </summary>
    ''' <returns></returns>
    Public Property AcquisitionFrameRate() As Integer
        Get
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM Then
                Dim stValue As ClsMvCamCtrl.MVCC_FLOATVALUE = Nothing

                ' The ICAM node is read into a float structure, and its current value fCurValue is
                ' rounded by CInt, which rounds halves to even. For example, 29.5 becomes 30 and
                ' 30.5 also becomes 30.
                GetFloatValue("AcquisitionFrameRate", stValue)
                Return CInt(stValue.fCurValue)
            ElseIf m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                Dim iResult As Integer
                ' Inside its own getter the property name is the implicit return variable. The SDK
                ' therefore writes the frame rate straight into it, and the next line returns that
                ' value. iResult is not used.
                iResult = ClsChinaVision.CameraGetFrameRate(CNICamHandle, AcquisitionFrameRate)
                Return AcquisitionFrameRate
            Else
                Return -1
            End If
        End Get
        Set(value As Integer)
            ' The current rate is read before the device type is checked, so every set call
            ' queries the device. For other types the getter yields -1 and neither branch below
            ' writes anything.
            If AcquisitionFrameRate <> value Then
                If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM Then
                    ' The Integer value widens to the float node, so only whole frame rates can be
                    ' set through this property.
                    SetFloatValue("AcquisitionFrameRate", value)
                ElseIf m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                    Dim iResult As Integer
                    iResult = ClsChinaVision.CameraSetFrameRate(CNICamHandle, value)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' CICAM 获取 Only 
    ''' CNICAM 获取 
    ''' 画帧频率（IP摄像机 帧速率）
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ResultingFrameRate() As Integer
        Get
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM Then
                Dim stValue As ClsMvCamCtrl.MVCC_FLOATVALUE = Nothing

                ' Reads the device's reported resulting rate and rounds it the same way as
                ' AcquisitionFrameRate.
                GetFloatValue("ResultingFrameRate", stValue)
                Return CInt(stValue.fCurValue)
            ElseIf m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                Dim iResult As Integer
                ' Uses the same implicit-return pattern as AcquisitionFrameRate. On CNICAM both
                ' properties come from CameraGetFrameRate, so they read the same device value.
                iResult = ClsChinaVision.CameraGetFrameRate(CNICamHandle, ResultingFrameRate)
                Return ResultingFrameRate
            Else
                Return -1
            End If
        End Get
    End Property

    ''' <summary>
    ''' CNICAM 获取 
    ''' CNICAM 设置 
    ''' 曝光 确认，外部时，需获取内部 两列
    ''' </summary>
    ''' <returns></returns>
    Public Property ExposureAuto() As Integer
        Get
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                Dim iExposure As Integer
                Dim iResult As Integer

                iResult = ClsChinaVision.CameraGetAeState(CNICamHandle, iExposure)

                ' Device state 1 is reported to callers as 2, and every other state passes
                ' through. A reading of 0 stays 0, and a reading of 1 becomes 2.
                If iExposure = 1 Then '对比软件
                    iExposure = 2
                End If
                Return iExposure
            Else
                Return -1
            End If
        End Get
        Set(value As Integer)
            ' Applies the reverse mapping: a caller value of 2 becomes the device's 1 before
            ' anything else happens, while 0 and any other value are sent as given.
            If value = 2 Then
                value = 1
            End If

            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                If ExposureAuto <> value Then
                    Dim iResult As Integer
                    iResult = ClsChinaVision.CameraSetAeState(CNICamHandle, value)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' CNICAM 获取
    ''' CNICAM 设置 
    ''' 自动曝光标准值
    ''' </summary>
    ''' <returns></returns>
    Public Property AutoExposureTarget() As Integer
        Get
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                Dim iTarget As Integer
                ' Returns the auto-exposure target number from the device, or 0 if the call leaves
                ' iTarget untouched.
                ClsChinaVision.CameraGetAeTarget(CNICamHandle, iTarget)
                Return iTarget
            Else
                Return -1
            End If
        End Get
        Set(value As Integer)
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                If AutoExposureTarget <> value Then
                    ClsChinaVision.CameraSetAeTarget(CNICamHandle, value)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' CNICAM 获取
    ''' CNICAM 设置 
    ''' 自动曝光变化度阈值
    ''' </summary>
    ''' <returns></returns>
    Public Property AutoExposureThreshold() As Integer
        Get
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                Dim iThreshold As Integer
                ' Returns the threshold number from the device, passed through unchanged.
                ClsChinaVision.CameraGetAeThreshold(CNICamHandle, iThreshold)
                Return iThreshold
            Else
                Return -1
            End If
        End Get
        Set(value As Integer)
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                If AutoExposureThreshold <> value Then
                    ClsChinaVision.CameraSetAeThreshold(CNICamHandle, value)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' CNICAM 获取 
    ''' CNICAM 设置 
    ''' 自动曝光时间范围 两个值
    ''' </summary>
    ''' <returns></returns>
    Public Property ExposureTimeMin() As Double
        Get
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                Dim dMin As Double
                Dim dMax As Double
                ' Minimum and maximum come from one range call. ExposureTimeMin keeps the first
                ' value and ExposureTimeMax the second.
                ClsChinaVision.CameraGetAeExposureRange(CNICamHandle, dMin, dMax)
                Return dMin
            Else
                Return -1
            End If
        End Get
        Set(value As Double)
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                If ExposureTimeMin <> value Then
                    ' The range is always written as a pair, so the current maximum is read and
                    ' sent back unchanged. Moving the minimum from 100 to 200 with the maximum at
                    ' 5000 sends 200 and 5000.
                    Dim dMax As Double = ExposureTimeMax
                    ClsChinaVision.CameraSetAeExposureRange(CNICamHandle, value, dMax)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' CNICAM 获取 
    ''' CNICAM 设置 
    ''' 自动曝光时间范围（最大值）
    ''' </summary>
    ''' <returns></returns>
    Public Property ExposureTimeMax() As Double
        Get
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                Dim dMin As Double
                Dim dMax As Double
                ClsChinaVision.CameraGetAeExposureRange(CNICamHandle, dMin, dMax)
                Return dMax
            Else
                Return -1
            End If
        End Get
        Set(value As Double)
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                If ExposureTimeMax <> value Then
                    ' Mirrors ExposureTimeMin: the current minimum is kept. With the minimum at
                    ' 100, setting the maximum to 8000 sends 100 and 8000.
                    Dim dMin As Double = ExposureTimeMin
                    ClsChinaVision.CameraSetAeExposureRange(CNICamHandle, dMin, value)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' CNICAM 获取：
    ''' 固定 + 手动 中 ： 曝光时间
    ''' 外曝光 下 ： 最大曝光时间
    ''' CNICAM 设置 ：
    ''' 固定 + 手动 下 ： 曝光时间
    ''' 外曝光 下 ： 最大曝光时间
    ''' </summary>
    ''' <returns></returns>
    Public Property ExposureTime() As Double
        Get
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                Dim dExposureTime As Double

                ' dExposureTime starts at 0, so an unfilled read returns 0. Only other device
                ' types get -1.
                ClsChinaVision.CameraGetExposureTime(CNICamHandle, dExposureTime)
                Return dExposureTime
            Else
                Return -1
            End If
        End Get
        Set(value As Double)
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                ' The write is skipped only when the new Double equals the current reading
                ' exactly, so a value differing only by floating-point rounding still triggers a
                ' write.
                If ExposureTime <> value Then
                    ClsChinaVision.CameraSetExposureTime(CNICamHandle, value)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' 曝光 1/frequence 时间 相反数 
    ''' CNICAM 获取 
    ''' CNICAM 设置 
    ''' 抗闪烁
    ''' </summary>
    ''' <returns></returns>
    Public Property AntiFlick() As Integer
        Get
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                Dim iAntiFlick As Integer
                ' The anti-flicker switch is passed through as the SDK integer.
                ClsChinaVision.CameraGetAntiFlick(CNICamHandle, iAntiFlick)
                Return iAntiFlick
            Else
                Return -1
            End If
        End Get
        Set(value As Integer)
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                If AntiFlick <> value Then
                    ClsChinaVision.CameraSetAntiFlick(CNICamHandle, value)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' CNICAM 获取 
    ''' CNICAM 设置 
    ''' 抗闪烁参数-频率
    ''' </summary>
    ''' <returns></returns>
    Public Property AntiFlickFreq() As Integer
        Get
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                Dim iAntiFlickFreq As Integer
                ' The anti-flicker frequency is the SDK light-frequency setting, and its code is
                ' passed through untranslated.
                ClsChinaVision.CameraGetLightFrequency(CNICamHandle, iAntiFlickFreq)
                Return iAntiFlickFreq
            Else
                Return -1
            End If
        End Get
        Set(value As Integer)
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                If AntiFlickFreq <> value Then
                    ClsChinaVision.CameraSetLightFrequency(CNICamHandle, value)
                End If
            End If
        End Set
    End Property

#End Region

#Region "Transport"

    ''' <summary>
    ''' CNICAM 获取 
    ''' 设置 
    ''' 传输包长度
    ''' </summary>
    ''' <returns></returns>
    Public Property TransPackLen() As Integer
        Get
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                Dim iPackLen As Integer
                ' The packet length number is passed as it stands in both directions, with no
                ' range check here.
                ClsChinaVision.CameraGetTransPackLen(CNICamHandle, iPackLen)
                Return iPackLen
            Else
                Return -1
            End If
        End Get
        Set(value As Integer)
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                If TransPackLen <> value Then
                    ClsChinaVision.CameraSetTransPackLen(CNICamHandle, value)
                End If
            End If
        End Set
    End Property

#End Region

#Region "Digital IO"


    ''' <summary>
    ''' Port IO 相关
    ''' </summary>
    ''' <returns></returns>
    Public Property LineSelector() As Integer


    ''' <summary>
    ''' CNICAM 获取 
    ''' CNICAM 设置
    ''' 输入IO 模式 ：iIndex 0
    ''' </summary>
    ''' <returns></returns>
    Default Public Property InPutIOMode(inputIOIndex As Integer) As Integer
        Get
            ' As the class's Default property, indexing an instance directly, as in cam(0), reads
            ' or writes input IO mode 0. inputIOIndex goes to the SDK as given, and nothing here
            ' compares it with ICamInputIoCounts.
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                Dim iMode As Integer
                ClsChinaVision.CameraGetInPutIOMode(CNICamHandle, inputIOIndex, iMode)
                Return iMode
            Else
                Return -1
            End If
        End Get
        Set(value As Integer)
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                ' Re-reads the mode of the same index, so the write is skipped when that input
                ' already has the mode.
                If InPutIOMode(inputIOIndex) <> value Then
                    ClsChinaVision.CameraSetInPutIOMode(CNICamHandle, inputIOIndex, value)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' CNICAM 获取 
    ''' CNICAM 设置 
    ''' Strobe Out IO 模式 : iIndex 0
    ''' !!! 与 ICAM 命名区分开   ICAM  Strobe  
    ''' </summary>
    ''' <returns></returns>
    Public Property OutPutIOMode(outputIOIndex As Integer) As Integer
        Get
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                Dim iMode As Integer
                ' The output index and mode are handed to the SDK as given, in the same way as
                ' InPutIOMode.
                ClsChinaVision.CameraGetOutPutIOMode(CNICamHandle, outputIOIndex, iMode)
                Return iMode
            Else
                Return -1
            End If
        End Get
        Set(value As Integer)
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                If OutPutIOMode(outputIOIndex) <> value Then
                    ClsChinaVision.CameraSetOutPutIOMode(CNICamHandle, outputIOIndex, value)
                End If

            End If
        End Set
    End Property

    ''' <summary>
    ''' CNICAM 获取 
    ''' CNICAM 设置 
    ''' IO 状态
    ''' </summary>
    ''' <returns></returns>
    Public Property LineStatus(ioIndex As Integer) As Integer
        Get
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                Dim iState As Integer
                ' The state of the line at ioIndex is read through iState each time, with no
                ' caching.
                ClsChinaVision.CameraGetIOState(CNICamHandle, ioIndex, iState)
                Return iState
            Else
                Return -1
            End If
        End Get
        Set(value As Integer)
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                If LineStatus(ioIndex) <> value Then
                    ' Writes the IO state for ioIndex only when it differs from the state just
                    ' read.
                    ClsChinaVision.CameraSetIOState(CNICamHandle, ioIndex, value)
                End If
            End If

        End Set
    End Property

#End Region

#Region "LUT"

    ''' <summary>
    ''' 获取
    ''' 设置
    ''' LUT 模式
    ''' </summary>
    ''' <returns></returns>
    Public Property LutMode() As Integer
        Get
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                Dim iMode As Integer

                ' The LUT mode number is read and written unchanged.
                ClsChinaVision.CameraGetLutMode(CNICamHandle, iMode)
                Return iMode
            Else
                Return -1
            End If
        End Get
        Set(value As Integer)
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                If LutMode <> value Then
                    ClsChinaVision.CameraSetLutMode(CNICamHandle, value)
                End If

            End If
        End Set
    End Property

#End Region

#Region "Saving Settings"

    ''' <summary>
    ''' CNICAM 参数组数 (A - D)
    ''' </summary>
    Public ReadOnly Property SetupParameterCount() As Integer
        Get
            ' Counts the group constants from A through D inclusively, where the +1 counts both
            ' ends, so consecutive constants give four groups. No device call is made, and the
            ' result is the same for every device type.
            Return ClsChinaVision.PARAMETER_TEAM_D - ClsChinaVision.PARAMETER_TEAM_A + 1
        End Get
    End Property

    ''' <summary>
    ''' CNICAM 获取 
    ''' 当前参数组
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property CurrentParameterGroup() As Integer
        Get
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                Dim iGroup As Integer

                ' The current group number is read from the device on each access and is never
                ' cached.
                ClsChinaVision.CameraGetCurrentParameterGroup(CNICamHandle, iGroup)
                Return iGroup
            Else
                Return -1
            End If
        End Get
    End Property

    ''' <summary>
    ''' CNICAM 获取 
    ''' CNICAM 设置 
    ''' User Set Load Mode
    ''' </summary>
    ''' <returns></returns>
    Public Property UserSetLoadMode() As Integer
        Get
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                Dim iMode As Integer

                ' Load mode is the SDK parameter mode and is written through
                ' CameraSetParameterMode unchanged.
                ClsChinaVision.CameraGetParameterMode(CNICamHandle, iMode)
                Return iMode
            Else
                Return -1
            End If
        End Get
        Set(value As Integer)
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                If UserSetLoadMode <> value Then
                    ClsChinaVision.CameraSetParameterMode(CNICamHandle, value)
                End If
            End If
        End Set
    End Property

#End Region

#Region "Initialization"

    ''' <summary>
    ''' These read-only properties return the capability data held in m_ICam fields without calling
    ''' the device. Arrays are returned by reference, so a caller that changes an element changes
    ''' the shared data.
    ''' </summary>
    Public ReadOnly Property ICamTriggers() As ICamTriggerStructure()
        Get
            Return m_ICamTriggers
        End Get
    End Property

    Public ReadOnly Property ICamImageResolutions() As ICamImageResolutionStructure()
        Get
            Return m_ICamImageResolutions
        End Get
    End Property

    Public ReadOnly Property ICamColorTemperatures() As ICamColorTemperatureStructure()
        Get
            Return m_ICamColorTemperatures
        End Get
    End Property

    Public ReadOnly Property ICamMediaTypes() As ICamMediaTypeStructure()
        Get
            Return m_ICamMediaTypes
        End Get
    End Property

    Public ReadOnly Property ICamFrameSpeeds() As ICamFrameSpeedStructure()
        Get
            Return m_ICamFrameSpeeds
        End Get
    End Property

    Public ReadOnly Property ICamPackLength() As ICamPackLengthStructure()
        Get
            Return m_ICamPackLength
        End Get
    End Property

    ''' <summary>
    ''' IO计数
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ICamInputIoCounts() As Integer
        Get
            ' Returns the stored input IO count without a device call.
            Return m_ICamInputIoCounts
        End Get
    End Property

    ''' <summary>
    ''' IO计数
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ICamOutputIoCounts() As Integer
        Get
            ' Returns the stored output IO count without a device call.
            Return m_ICamOutputIoCounts
        End Get
    End Property

    ''' <summary>
    ''' 输入IO模式
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ICamInputModes(ByVal inputIOIndex As Integer) As String()
        Get
            Dim modes As String() = Nothing
            Dim iMode As UInteger
            ' iMode is used as a bitmask of supported modes, with one bit per mode number.
            CNICamGetInPutIOModeCapbility(inputIOIndex, iMode)
            Dim num As Integer = 0
            ' Bits 0 through 4 are tested, so at most five modes are listed and any higher bit is
            ' ignored. A mask of 21 (binary 10101) yields the strings 0, 2 and 4.
            While num <= 4
                If (iMode And CUInt(Math.Pow(2, num))) <> 0 Then
                    ' The array grows by one slot for each set bit: ReDim creates a single slot
                    ' first, and each later ReDim Preserve adds one slot while keeping earlier
                    ' entries. With no bits set, modes stays Nothing, and that is what callers
                    ' receive.
                    If modes Is Nothing Then
                        ReDim modes(0)
                    Else
                        ReDim Preserve modes(modes.Length)
                    End If
                    modes(modes.Length - 1) = CStr(num)
                End If
                num += 1
            End While
            Return modes
        End Get
    End Property

    ''' <summary>
    ''' 输出IO模式
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ICamOutputModes(ByVal outputIOIndex As Integer) As String()
        Get
            Dim modes As String() = Nothing
            Dim iMode As UInteger
            ' Runs the same bit scan as ICamInputModes on the output capability mask, and returns
            ' Nothing when none of bits 0 to 4 is set.
            CNICamGetOutPutIOModeCapbility(outputIOIndex, iMode)
            Dim num As Integer = 0
            While num <= 4
                If (iMode And CUInt(Math.Pow(2, num))) <> 0 Then
                    If modes Is Nothing Then
                        ReDim modes(0)
                    Else
                        ReDim Preserve modes(modes.Length)
                    End If
                    modes(modes.Length - 1) = CStr(num)
                End If
                num += 1
            End While
            Return modes
        End Get
    End Property

    Public ReadOnly Property ICamPresetLuts() As ICamPresetLutStructure()
        Get
            Return m_ICamPresetLuts
        End Get
    End Property

    ''' <summary>
    ''' Range data is returned from the held fields and is not re-read from the device on access.
    ''' </summary>
    Public ReadOnly Property ICamExposeRange() As ICamExposeRangeStructure
        Get
            Return m_ICamExposeRange
        End Get
    End Property

    Public ReadOnly Property ICamResolutionRange() As ICamResolutionRangeStructure
        Get
            Return m_ICamResolutionRange
        End Get
    End Property

    Public ReadOnly Property ICamRGBGainRange() As ICamRGBGainRangeStructure
        Get
            Return m_ICamRGBGainRange
        End Get
    End Property

    Public ReadOnly Property ICamSaturationRange() As ICamSaturationRangeStructure
        Get
            Return m_ICamSaturationRange
        End Get
    End Property

    Public ReadOnly Property ICamGammaRange() As ICamGammaRangeStructure
        Get
            Return m_ICamGammaRange
        End Get
    End Property

    Public ReadOnly Property ICamContrastRange() As ICamContrastRangeStructure
        Get
            Return m_ICamContrastRange
        End Get
    End Property

    Public ReadOnly Property ICamSharpnessRange() As ICamSharpnessRangeStructure
        Get
            Return m_ICamSharpnessRange
        End Get
    End Property

    Public ReadOnly Property ICamISPCapacity() As ICamISPCapacityStructure
        Get
            Return m_ICamISPCapacity
        End Get
    End Property

    ''' <summary>
    ''' ISP NR2 降噪算法
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ICamISPNR2Algs() As String()
        Get
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                Dim sIsp As String = ""
                ClsChinaVision.CameraCommonCallEx(CNICamHandle, "enum_isp_nr2_alg()", sIsp)
                ' The reply is a comma-separated list. Split on an empty reply returns one empty
                ' string rather than an empty array, and entries keep any spaces around the
                ' commas.
                Return Split(sIsp, ",")
            Else
                ' Nothing, not an empty array, marks other device types, so callers must test for
                ' it before indexing.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' ISP NR2 降噪算法 参数
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ICamISPNR2AlgParams() As String()
        Get
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                Dim sIsp As String = ""
                ' The parameter list depends on the algorithm currently read from the device, so
                ' it is queried per algorithm. With algorithm A the command is
                ' enum_isp_nr2_alg_param(A).
                ClsChinaVision.CameraCommonCallEx(CNICamHandle, "enum_isp_nr2_alg_param(" & ISPNR2Alg & ")", sIsp)
                Return Split(sIsp, ",")
            Else
                Return Nothing
            End If
        End Get
    End Property
#End Region

#Region "方法:IsDeviceAccessible"
    ''' <summary>
    ''' 检查设备是否可访问
    ''' </summary>
    ''' <param name="stDevInfo">The st device information.</param>
    ''' <param name="nAccessMode">The n access mode.</param>
    ''' <returns>
    '''   <c>true</c> if [is device accessible] [the specified st device information]; otherwise, <c>false</c>.
    ''' </returns>
    Public Function IsDeviceAccessible(ByRef stDevInfo As ClsMvCamCtrl.MV_CC_DEVICE_INFO, ByVal nAccessMode As Integer) As Boolean
        ' The SDK reports 1 for accessible, and any other return, including error codes, gives
        ' False.
        If ClsMvCamCtrl.MV_CC_IsDeviceAccessible(stDevInfo, nAccessMode) = 1 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Checks ICAM devices by serial number and CNICAM devices by whether the handle's camera is
    ''' opened. An unknown serial, an empty info list or any other device type falls through to
    ''' False.
    ''' </summary>
    Public Function IsDeviceAccessibleEx(ByVal sn As String) As Boolean
        If DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM Then
            If ClsMvCamCtrl.ICamInfoList() IsNot Nothing Then
                ' ICamInfoList() is called again for each bound, comparison and lookup. The first
                ' entry whose sn matches decides the result, and under Option Compare Text that
                ' match ignores letter case.
                For i As Integer = 0 To ClsMvCamCtrl.ICamInfoList().Length - 1
                    If sn = ClsMvCamCtrl.ICamInfoList()(i).sn Then
                        ' An entry whose type is 1 is reported as accessible without asking the
                        ' SDK. Other entries are checked for exclusive access.
                        If ClsMvCamCtrl.ICamInfoList()(i).type = 1 Then
                            Return True
                        End If

                        Dim stDevInfo As ClsMvCamCtrl.MV_CC_DEVICE_INFO = ClsMvCamCtrl.ICamInfoList()(i).stDevInfo
                        ' The entry's device info is tested for exclusive access only.
                        Return IsDeviceAccessible(stDevInfo, ClsMvCamCtrl.MV_ACCESS_Exclusive)
                    End If
                Next
            End If
        ElseIf DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
            Dim stCamDevInfo As New ClsChinaVision.tSdkCameraDevInfo
            Dim bOpened As Boolean
            ' Enumeration info is fetched through the current handle, the SDK is asked whether
            ' that camera is opened, and the opened flag is returned as it stands.
            ClsChinaVision.CameraGetEnumInfo(CNICamHandle, stCamDevInfo)
            ClsChinaVision.CameraIsOpened(stCamDevInfo, bOpened)
            Return bOpened
        End If

        Return False
    End Function
#End Region


    Public Function OpenICam(ByRef errorCode As String) As Boolean

        Dim iRet As Integer

        ' CreateDeviceEx returns 0 on success, and any other code is treated as failure.
        iRet = CreateDeviceEx(DeviceSN)
        If iRet = 0 Then
            Return True
        Else
            ' The failure code is written as eight hex digits, zero-padded on the left. For
            ' example, 255 gives 000000FF, and -1 gives FFFFFFFF because Hex uses the
            ' two's-complement form.
            errorCode = Hex(iRet).PadLeft(8, "0"c)

            ' On failure the device is destroyed and the handle cleared, so a later CloseICam sees
            ' IntPtr.Zero and returns False without an SDK call.
            DestroyDevice()
            m_ICamHandle = IntPtr.Zero
            Return False
        End If
    End Function
    Public Function CloseICam(Optional ByRef errorMsg As String = "") As Boolean
        ' When m_DeviceInfo is Nothing, or the type is neither ICAM nor CNICAM, nothing is closed
        ' and the function still returns True.
        If m_DeviceInfo IsNot Nothing Then
            If DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM Then
                ' A cleared handle means nothing is open, which is reported as False with status
                ' and login left as they were.
                If m_ICamHandle = IntPtr.Zero Then
                    Return False
                End If

                ' A nonzero close result returns False before the handle is destroyed, so the
                ' handle stays in place for another attempt.
                If ClsMvCamCtrl.MV_CC_CloseDevice(m_ICamHandle) <> 0 Then
                    Return False
                End If

                DestroyHandle()
                ' Status and LoginID are reset only after a successful close, with -1 as the
                ' no-login marker.
                m_DeviceInfo.DeviceStatus = ClsDBDevices.DeviceStatusEnum.Offline
                m_DeviceInfo.LoginID = -1
            ElseIf DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                If m_ICamHandle = IntPtr.Zero Then
                    Return False
                End If

                ' The frame callback is dropped and the frame-info queue replaced with an empty
                ' one before uninitialising, so queued frame info is discarded. This happens even
                ' when CameraUnInit then fails.
                m_FrameCallback = Nothing
                m_FrameInfoCQ = New ConcurrentQueue(Of ICamFrameInfoStructure)

                ' A nonzero uninit result returns False, leaving the handle, frame buffer and
                ' status as they were.
                If ClsChinaVision.CameraUnInit(CNICamHandle) <> 0 Then
                    Return False
                End If

                ' The aligned frame buffer is released only after the camera has been
                ' uninitialised.
                ClsChinaVision.CameraAlignFree(m_pFrameBuffer)

                ' Clearing m_ICamHandle makes a second CloseICam return False at the guard above.
                m_ICamHandle = IntPtr.Zero
                m_DeviceInfo.DeviceStatus = ClsDBDevices.DeviceStatusEnum.Offline
                m_DeviceInfo.LoginID = -1
            End If
        End If
        Return True


    End Function

End Class
