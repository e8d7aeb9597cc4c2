' A user control that shows and edits one camera's exposure, gain, frame rate, pixel format and
' trigger mode. Assigning DeviceInfo to an ICAM device reads the current values from the camera
' into the boxes and trigger controls, then enables the control. Any other value clears the boxes
' and disables the control. The pixel format selection is matched against the value strings that
' Init adds. The Set button checks the three numeric boxes, turns off automatic exposure and gain,
' and writes the values back to the camera.
Imports MIBELIA.ClsDBDevices

Public Class CtlIndCamPara

    Public Event SetParamEvent()

    Public Property PlayHandle As Integer

    Private m_DeviceInfo As DBDeviceInfo
    Public Property DeviceInfo As DBDeviceInfo
        Get
            Return m_DeviceInfo
        End Get
        Set(value As DBDeviceInfo)
            m_DeviceInfo = value
            ' Nothing and non-ICAM devices both take the Else branch.
            If Not m_DeviceInfo Is Nothing AndAlso m_DeviceInfo.DeviceType = DeviceTypeEnum.ICAM Then

                ' The same f_stParam is reused for the three reads. When a read fails, its text
                ' box keeps its earlier text.
                Dim f_stParam As New ClsMvCamCtrl.MVCC_FLOATVALUE
                Dim e_stParam As New ClsMvCamCtrl.MVCC_ENUMVALUE
                Dim entry As New ClsMvCamCtrl.MVCC_ENUMENTRY
                Dim nRet As Integer = 0
                GetTriggerMode()
                nRet = m_DeviceInfo.ICam.GetFloatValue("ExposureTime", f_stParam)
                If nRet = ClsMvCamCtrl.MV_OK Then
                    ' F1 gives one decimal place, so an exposure of 10000 shows as "10000.0".
                    CTxtExposure.Text = f_stParam.fCurValue.ToString("F1")
                End If

                nRet = m_DeviceInfo.ICam.GetFloatValue("Gain", f_stParam)
                If nRet = ClsMvCamCtrl.MV_OK Then
                    CTxtGain.Text = f_stParam.fCurValue.ToString("F1")
                End If

                ' This reads the rate the camera actually achieves, while the Set button writes
                ' AcquisitionFrameRate, so the box may differ from what was last requested.
                nRet = m_DeviceInfo.ICam.GetFloatValue("ResultingFrameRate", f_stParam)
                If nRet = ClsMvCamCtrl.MV_OK Then
                    CTxtFrameRate.Text = f_stParam.fCurValue.ToString("F1")
                End If

                nRet = m_DeviceInfo.ICam.GetEnumValue("PixelFormat", e_stParam)
                If nRet = ClsMvCamCtrl.MV_OK Then
                    entry.nValue = e_stParam.nCurValue
                    nRet = m_DeviceInfo.ICam.GetEnumEntrySymbolic("PixelFormat", entry)
                    If (nRet = ClsMvCamCtrl.MV_OK) Then
                        ' Hex gives uppercase digits with no padding, so a value of 255 becomes
                        ' "&HFF". This text must equal one of Init's value strings for an item to
                        ' be selected.
                        CCboPixelFormat.SelectedValue = "&H" & Hex(entry.nValue)
                    End If
                End If

                Me.Enabled = True
            Else
                CTxtExposure.Text = ""
                CTxtGain.Text = ""
                CTxtFrameRate.Text = ""
                ' This selects the blank first entry that Init adds.
                CCboPixelFormat.SelectedValue = "&H0000000"

                Me.Enabled = False
            End If
        End Set
    End Property

    Public Property Exposure As Decimal
        Get
            ' Non-numeric text, including an empty box, reads as 0.
            If IsNumeric(CTxtExposure.Text) Then
                Return CDec(CTxtExposure.Text)
            End If
            Return 0
        End Get
        Set(value As Decimal)
            CTxtExposure.Text = CStr(value)
        End Set
    End Property

    Public Property Gain As Decimal
        Get
            If IsNumeric(CTxtGain.Text) Then
                Return CDec(CTxtGain.Text)
            End If
            Return 0
        End Get
        Set(value As Decimal)
            CTxtGain.Text = CStr(value)
        End Set
    End Property

    Public Property FrameRate As Decimal
        Get
            If IsNumeric(CTxtFrameRate.Text) Then
                Return CDec(CTxtFrameRate.Text)
            End If
            Return 0
        End Get
        Set(value As Decimal)
            CTxtFrameRate.Text = CStr(value)
        End Set
    End Property

    Public Property PixelFormat As String
        Get
            ' Returns the value string, not the display text, so choosing "Mono 8" gives
            ' "&H1080001".
            Return CCboPixelFormat.SelectedValue
        End Get
        Set(value As String)
            CCboPixelFormat.SelectedValue = value
        End Set
    End Property

    Public Sub Init()
        ' Clearing first keeps repeated calls from duplicating entries.
        CCboPixelFormat.Items.Clear()
        CCboPixelFormat.AddItem("", "&H0000000", -1)
        CCboPixelFormat.AddItem("Mono 8", "&H1080001", -1)
        CCboPixelFormat.AddItem("Mono 10", "&H1100003", -1)
        CCboPixelFormat.AddItem("Mono 12", "&H1100005", -1)
        CCboPixelFormat.AddItem("RGB 8", "&H2180014", -1)
        CCboPixelFormat.AddItem("BGR 8", "&H2180015", -1)
        CCboPixelFormat.AddItem("YUV 422 (YUYV) Packed", "&H2100032", -1)
        CCboPixelFormat.AddItem("YUV 422 Packed", "&H210001F", -1)
        CCboPixelFormat.AddItem("Bayer RG 8", "&H1080009", -1)
        CCboPixelFormat.AddItem("Bayer RG 10", "&H110000D", -1)
        CCboPixelFormat.AddItem("Bayer RG 10 Packed", "&H10C0026", -1)
        CCboPixelFormat.AddItem("Bayer RG 12", "&H1100011", -1)
        CCboPixelFormat.AddItem("Bayer RG 12 Packed", "&H10C002B", -1)
    End Sub

    Private Sub GetTriggerMode()
        Dim e_stParam As New ClsMvCamCtrl.MVCC_ENUMVALUE
        ' This needs m_DeviceInfo and its ICam to be set.
        Dim nRet As Integer = m_DeviceInfo.ICam.GetEnumValue("TriggerMode", e_stParam)
        ChkSoftware.Checked = False
        BtnTrigger.Enabled = False

        If (nRet = ClsMvCamCtrl.MV_OK) Then
            ' A TriggerMode of 1 selects the trigger radio button, and any other value selects
            ' continuous. If the read fails, both radio buttons keep their earlier state.
            If (1UI = e_stParam.nCurValue) Then
                RdbTrigger.Checked = True
                RdbContinues.Checked = False

                ' e_stParam is reused, so it now holds the trigger source.
                nRet = m_DeviceInfo.ICam.GetEnumValue("TriggerSource", e_stParam)

                If (nRet = ClsMvCamCtrl.MV_OK) Then
                    ' Only TriggerSource value 7 ticks ChkSoftware. ChkSoftware and BtnTrigger
                    ' are cleared above before the trigger mode is checked.
                    If (7UI = e_stParam.nCurValue) Then
                        ChkSoftware.Checked = True

                        ' PlayHandle defaults to 0, so the button is enabled unless the caller
                        ' sets a negative handle.
                        If PlayHandle >= 0 Then
                            BtnTrigger.Enabled = True
                        End If
                        ChkSoftware.Enabled = True
                    End If
                End If
            Else
                RdbContinues.Checked = True
                RdbTrigger.Checked = False
            End If
        End If
    End Sub

    Private Sub BtnSetParam_Click(sender As Object, e As EventArgs) Handles BtnSetParam.Click
        Dim f_stValue As Single
        Try
            ' All three boxes must parse before anything is sent to the camera, so one bad box
            ' changes nothing.
            f_stValue = Single.Parse(CTxtExposure.Text)
            f_stValue = Single.Parse(CTxtGain.Text)
            f_stValue = Single.Parse(CTxtFrameRate.Text)
        Catch ex As Exception
            MsgBox("Please enter correct type!0")
            Return
        End Try

        ' Auto exposure is switched off before the manual value is written. The result of this
        ' call is not checked.
        m_DeviceInfo.ICam.SetEnumValue("ExposureAuto", 0UI)
        ' Each failed write shows its error code and then continues with the next setting.
        Dim nRet As Integer = m_DeviceInfo.ICam.SetFloatValue("ExposureTime", Single.Parse(CTxtExposure.Text))
        If (nRet <> ClsMvCamCtrl.MV_OK) Then
            MsgBox("Set Exposure Time Fail!" & nRet)
        End If

        m_DeviceInfo.ICam.SetEnumValue("GainAuto", 0UI)
        nRet = m_DeviceInfo.ICam.SetFloatValue("Gain", Single.Parse(CTxtGain.Text))
        If (nRet <> ClsMvCamCtrl.MV_OK) Then
            MsgBox("Set Gain Fail!" & nRet)
        End If

        ' Unlike exposure and gain, no automatic mode is switched off before this write.
        nRet = m_DeviceInfo.ICam.SetFloatValue("AcquisitionFrameRate", Single.Parse(CTxtFrameRate.Text))
        If (nRet <> ClsMvCamCtrl.MV_OK) Then
            MsgBox("Set Frame Rate Fail!" & nRet)
        End If

    End Sub
End Class
