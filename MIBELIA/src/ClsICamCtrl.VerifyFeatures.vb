' For a device of type CNICAM, builds a fixed tree of feature descriptors: a root category holding
' eleven named subcategories, each filled with features defined by value type, integer value kind,
' visibility level and access mode. Candidate names come from m_ICAMValidFeatures, and any name
' already in m_ICAMExistsFeatures is skipped. Each remaining name is matched against enum member
' names to choose its category and descriptor. Every AddFeature call names one of the eleven
' strings given to GenerateCategory, so renaming a category means editing both places. Option
' Compare Text makes the Select Case string matching ignore case.
Option Compare Text

Imports System.ComponentModel
Imports MIBELIA.ClsDBDevices

Partial Public Class ClsICamCtrl
    Private Sub VerifyICAMFeatures()
        ' Only CNICAM devices get a tree; for any other device type the method returns without
        ' touching m_RootNode, so whatever tree was there stays in place.
        If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
            Dim NewFeature As FeatureNode

            ' Assigns a brand-new root on each CNICAM call, so a repeated call drops the earlier
            ' tree instead of merging into it.
            m_RootNode = GenerateCategory("Root")
            ' The array bound is the last index, so (10) gives eleven slots, 0 to 10, one per
            ' category below. Adding a category means raising this bound, or the extra index
            ' assignment throws IndexOutOfRangeException.
            m_RootNode.Features = New FeatureNode(10) {}

            ' The index order here fixes the order of the categories under the root; it is
            ' independent of the order in which features are met in the loop.
            m_RootNode.Features(0) = GenerateCategory("DeviceControl")
            m_RootNode.Features(1) = GenerateCategory("TransportLayerControl")
            m_RootNode.Features(2) = GenerateCategory("ImageFormatControl")
            m_RootNode.Features(3) = GenerateCategory("AcquisitionControl")
            m_RootNode.Features(4) = GenerateCategory("ExposureControl")
            m_RootNode.Features(5) = GenerateCategory("TriggerControl")
            m_RootNode.Features(6) = GenerateCategory("AnalogControl")
            m_RootNode.Features(7) = GenerateCategory("ColorControl")
            m_RootNode.Features(8) = GenerateCategory("ShadowCorrection")
            m_RootNode.Features(9) = GenerateCategory("DigitalIOControl")
            m_RootNode.Features(10) = GenerateCategory("UserSetControl")

            ' The order in which features are handled follows m_ICAMValidFeatures. There is no
            ' Case Else, so a name that matches none of the cases below is dropped silently and
            ' gets no node.
            For Each featureName As String In m_ICAMValidFeatures
                ' Names already present are left alone, so only missing features are generated.
                ' Nothing in this loop adds to m_ICAMExistsFeatures.
                If m_ICAMExistsFeatures.Contains(featureName) = False Then
                    ' ajoute la feature dans la category
                    Select Case featureName
                        ' Enum ToString yields the member name, for example "DeviceSerialNumber".
                        ' Under Option Compare Text, "deviceserialnumber" from the list would
                        ' match it too. These identity strings are exposed as read-only.
                        Case DeviceControlEnum.DeviceFirmwareVersion.ToString,
                                DeviceControlEnum.DeviceInterfaceVersion.ToString,
                                DeviceControlEnum.DevicePlatformVersion.ToString,
                                DeviceControlEnum.DeviceDriverVersion.ToString,
                                DeviceControlEnum.DeviceSerialNumber.ToString
                            ' GenerateFeature takes arguments in this order: name, feature type,
                            ' integer value kind, visibility, access mode. Non-integer types pass
                            ' NotInt as the value kind.
                            NewFeature = GenerateFeature(featureName, FeatureTypeEnum.IString, FeatureIntValueTypeEnum.NotInt, FeatureVisibilityEnum.Beginner, FeatureAccessModeEnum.IsReadOnly)
                            AddFeature("DeviceControl", NewFeature)

                        ' DeviceUserID is the only string in DeviceControl created writable; the
                        ' other device strings above are read-only.
                        Case DeviceControlEnum.DeviceUserID.ToString
                            NewFeature = GenerateFeature(featureName, FeatureTypeEnum.IString, FeatureIntValueTypeEnum.NotInt, FeatureVisibilityEnum.Beginner, FeatureAccessModeEnum.ReadWrite)
                            AddFeature("DeviceControl", NewFeature)

                        ' GevSCPD is a writable integer. GevSCPSPacketSize, in the next case, has
                        ' the same type but is read-only.
                        Case TransportLayerControlEnum.GevSCPD.ToString
                            NewFeature = GenerateFeature(featureName, FeatureTypeEnum.IInteger, FeatureIntValueTypeEnum.Int, FeatureVisibilityEnum.Beginner, FeatureAccessModeEnum.ReadWrite)
                            AddFeature("TransportLayerControl", NewFeature)

                        Case TransportLayerControlEnum.GevSCPSPacketSize.ToString
                            NewFeature = GenerateFeature(featureName, FeatureTypeEnum.IInteger, FeatureIntValueTypeEnum.Int, FeatureVisibilityEnum.Beginner, FeatureAccessModeEnum.IsReadOnly)
                            AddFeature("TransportLayerControl", NewFeature)

                        ' The two heartbeat settings and the link speed are given Guru visibility,
                        ' unlike the Beginner level used for most features.
                        Case TransportLayerControlEnum.GevGVCPHeartbeatDisable.ToString
                            NewFeature = GenerateFeature(featureName, FeatureTypeEnum.IBoolean, FeatureIntValueTypeEnum.NotInt, FeatureVisibilityEnum.Guru, FeatureAccessModeEnum.ReadWrite)
                            AddFeature("TransportLayerControl", NewFeature)

                        Case TransportLayerControlEnum.GevHeartbeatTimeout.ToString
                            NewFeature = GenerateFeature(featureName, FeatureTypeEnum.IInteger, FeatureIntValueTypeEnum.Int, FeatureVisibilityEnum.Guru, FeatureAccessModeEnum.ReadWrite)
                            AddFeature("TransportLayerControl", NewFeature)

                        ' Link speed is held as a read-only string, not as an integer.
                        Case TransportLayerControlEnum.GevLinkSpeed.ToString
                            NewFeature = GenerateFeature(featureName, FeatureTypeEnum.IString, FeatureIntValueTypeEnum.NotInt, FeatureVisibilityEnum.Guru, FeatureAccessModeEnum.IsReadOnly)
                            AddFeature("TransportLayerControl", NewFeature)

                        ' These three integers are the only features tagged with the Ip value
                        ' kind. That marks them apart from the plain Int values, even though all
                        ' share the IInteger type.
                        Case TransportLayerControlEnum.GevCurrentIPAddress.ToString,
                            TransportLayerControlEnum.GevCurrentSubnetMask.ToString,
                            TransportLayerControlEnum.GevCurrentDefaultGateway.ToString
                            NewFeature = GenerateFeature(featureName, FeatureTypeEnum.IInteger, FeatureIntValueTypeEnum.Ip, FeatureVisibilityEnum.Guru, FeatureAccessModeEnum.IsReadOnly)
                            AddFeature("TransportLayerControl", NewFeature)

                        ' WidthMax and HeightMax are the only integers tagged with the Text value
                        ' kind, and both are read-only.
                        Case ImageFormatControlEnum.WidthMax.ToString,
                                ImageFormatControlEnum.HeightMax.ToString
                            NewFeature = GenerateFeature(featureName, FeatureTypeEnum.IInteger, FeatureIntValueTypeEnum.Text, FeatureVisibilityEnum.Beginner, FeatureAccessModeEnum.IsReadOnly)
                            AddFeature("ImageFormatControl", NewFeature)

                        ' Resolution preset, pixel format, pixel size and rotation are writable
                        ' enumerations.
                        Case ImageFormatControlEnum.ResolutionPresetSel.ToString,
                                ImageFormatControlEnum.PixelFormat.ToString,
                                ImageFormatControlEnum.PixelSize.ToString,
                                ImageFormatControlEnum.Rotate.ToString
                            NewFeature = GenerateFeature(featureName, FeatureTypeEnum.IEnumeration, FeatureIntValueTypeEnum.NotInt, FeatureVisibilityEnum.Beginner, FeatureAccessModeEnum.ReadWrite)
                            AddFeature("ImageFormatControl", NewFeature)

                        ' The mirror, monochrome and negative switches are writable booleans.
                        Case ImageFormatControlEnum.ReverseX.ToString,
                                ImageFormatControlEnum.ReverseY.ToString,
                                ImageFormatControlEnum.MonochromeMode.ToString,
                                ImageFormatControlEnum.NegativesMode.ToString
                            NewFeature = GenerateFeature(featureName, FeatureTypeEnum.IBoolean, FeatureIntValueTypeEnum.NotInt, FeatureVisibilityEnum.Beginner, FeatureAccessModeEnum.ReadWrite)
                            AddFeature("ImageFormatControl", NewFeature)

                        ' Start and stop are write-only commands. Together with AcquisitionMode,
                        ' they are the only features given Expert visibility.
                        Case AcquisitionControlEnum.AcquisitionStart.ToString,
                                AcquisitionControlEnum.AcquisitionStop.ToString
                            NewFeature = GenerateFeature(featureName, FeatureTypeEnum.ICommand, FeatureIntValueTypeEnum.NotInt, FeatureVisibilityEnum.Expert, FeatureAccessModeEnum.IsWriteOnly)
                            AddFeature("AcquisitionControl", NewFeature)

                        Case AcquisitionControlEnum.AcquisitionMode.ToString
                            NewFeature = GenerateFeature(featureName, FeatureTypeEnum.IEnumeration, FeatureIntValueTypeEnum.NotInt, FeatureVisibilityEnum.Expert, FeatureAccessModeEnum.ReadWrite)
                            AddFeature("AcquisitionControl", NewFeature)

                        ' Frame rate is a writable Int, not an IFloat.
                        Case AcquisitionControlEnum.AcquisitionFrameRate.ToString
                            NewFeature = GenerateFeature(featureName, FeatureTypeEnum.IInteger, FeatureIntValueTypeEnum.Int, FeatureVisibilityEnum.Beginner, FeatureAccessModeEnum.ReadWrite)
                            AddFeature("AcquisitionControl", NewFeature)

                        ' ExposureAuto is a writable enumeration in ExposureControl.
                        Case ExposureControlEnum.ExposureAuto.ToString
                            NewFeature = GenerateFeature(featureName, FeatureTypeEnum.IEnumeration, FeatureIntValueTypeEnum.NotInt, FeatureVisibilityEnum.Beginner, FeatureAccessModeEnum.ReadWrite)
                            AddFeature("ExposureControl", NewFeature)

                        ' The auto-exposure target, threshold and exposure-time bounds are
                        ' writable Int features.
                        Case ExposureControlEnum.AutoExposureTarget.ToString,
                                ExposureControlEnum.AutoExposureThreshold.ToString,
                                ExposureControlEnum.ExposureTimeMin.ToString,
                                ExposureControlEnum.ExposureTimeMax.ToString
                            NewFeature = GenerateFeature(featureName, FeatureTypeEnum.IInteger, FeatureIntValueTypeEnum.Int, FeatureVisibilityEnum.Beginner, FeatureAccessModeEnum.ReadWrite)
                            AddFeature("ExposureControl", NewFeature)

                        ' ExposureTime itself is read-only, while its min and max bounds in the
                        ' previous case stay writable.
                        Case ExposureControlEnum.ExposureTime.ToString
                            NewFeature = GenerateFeature(featureName, FeatureTypeEnum.IInteger, FeatureIntValueTypeEnum.Int, FeatureVisibilityEnum.Beginner, FeatureAccessModeEnum.IsReadOnly)
                            AddFeature("ExposureControl", NewFeature)

                        ' AntiFlick is a writable boolean, and its frequency in the next case is a
                        ' separate writable enumeration.
                        Case ExposureControlEnum.AntiFlick.ToString
                            NewFeature = GenerateFeature(featureName, FeatureTypeEnum.IBoolean, FeatureIntValueTypeEnum.NotInt, FeatureVisibilityEnum.Beginner, FeatureAccessModeEnum.ReadWrite)
                            AddFeature("ExposureControl", NewFeature)

                        Case ExposureControlEnum.AntiFlickFreq.ToString
                            NewFeature = GenerateFeature(featureName, FeatureTypeEnum.IEnumeration, FeatureIntValueTypeEnum.NotInt, FeatureVisibilityEnum.Beginner, FeatureAccessModeEnum.ReadWrite)
                            AddFeature("ExposureControl", NewFeature)

                        ' Trigger and strobe modes are both writable enumerations under
                        ' TriggerControl.
                        Case TriggerControlEnum.TriggerMode.ToString,
                                TriggerControlEnum.StrobeMode.ToString
                            NewFeature = GenerateFeature(featureName, FeatureTypeEnum.IEnumeration, FeatureIntValueTypeEnum.NotInt, FeatureVisibilityEnum.Beginner, FeatureAccessModeEnum.ReadWrite)
                            AddFeature("TriggerControl", NewFeature)

                        ' The auto-gain limits and gamma are writable Int values.
                        Case AnalogControlEnum.AutoGainLowerLimit.ToString,
                                AnalogControlEnum.AutoGainUpperLimit.ToString,
                                AnalogControlEnum.Gamma.ToString
                            NewFeature = GenerateFeature(featureName, FeatureTypeEnum.IInteger, FeatureIntValueTypeEnum.Int, FeatureVisibilityEnum.Beginner, FeatureAccessModeEnum.ReadWrite)
                            AddFeature("AnalogControl", NewFeature)

                        ' AnalogGain is the only IFloat feature built here, and it is read-only
                        ' with Guru visibility.
                        Case AnalogControlEnum.AnalogGain.ToString
                            NewFeature = GenerateFeature(featureName, FeatureTypeEnum.IFloat, FeatureIntValueTypeEnum.NotInt, FeatureVisibilityEnum.Guru, FeatureAccessModeEnum.IsReadOnly)
                            AddFeature("AnalogControl", NewFeature)

                        Case AnalogControlEnum.LUTModeSelector.ToString
                            NewFeature = GenerateFeature(featureName, FeatureTypeEnum.IEnumeration, FeatureIntValueTypeEnum.NotInt, FeatureVisibilityEnum.Beginner, FeatureAccessModeEnum.ReadWrite)
                            AddFeature("AnalogControl", NewFeature)

                        ' Denoise2D and ISPNR2Enable are on/off booleans, while Denoise3D and the
                        ' ISPNR2 algorithm choices in the next case are enumerations.
                        Case AnalogControlEnum.Denoise2D.ToString,
                                AnalogControlEnum.ISPNR2Enable.ToString
                            NewFeature = GenerateFeature(featureName, FeatureTypeEnum.IBoolean, FeatureIntValueTypeEnum.NotInt, FeatureVisibilityEnum.Beginner, FeatureAccessModeEnum.ReadWrite)
                            AddFeature("AnalogControl", NewFeature)

                        Case AnalogControlEnum.Denoise3D.ToString,
                                AnalogControlEnum.ISPNR2Alg.ToString,
                                AnalogControlEnum.ISPNR2AlgParam.ToString
                            NewFeature = GenerateFeature(featureName, FeatureTypeEnum.IEnumeration, FeatureIntValueTypeEnum.NotInt, FeatureVisibilityEnum.Beginner, FeatureAccessModeEnum.ReadWrite)
                            AddFeature("AnalogControl", NewFeature)

                        ' Contrast, sharpness and ISPNR2AlgParamVal are writable Int values in
                        ' AnalogControl.
                        Case AnalogControlEnum.Contrast.ToString,
                                AnalogControlEnum.Sharpness.ToString,
                                AnalogControlEnum.ISPNR2AlgParamVal.ToString
                            NewFeature = GenerateFeature(featureName, FeatureTypeEnum.IInteger, FeatureIntValueTypeEnum.Int, FeatureVisibilityEnum.Beginner, FeatureAccessModeEnum.ReadWrite)
                            AddFeature("AnalogControl", NewFeature)

                        ' ISPVersion is placed under ColorControl, not DeviceControl, as a
                        ' writable enumeration.
                        Case ColorControlEnum.ISPVersion.ToString
                            NewFeature = GenerateFeature(featureName, FeatureTypeEnum.IEnumeration, FeatureIntValueTypeEnum.NotInt, FeatureVisibilityEnum.Beginner, FeatureAccessModeEnum.ReadWrite)
                            AddFeature("ColorControl", NewFeature)

                        ' WBAuto is a read-only enumeration here, unlike the other enumerations in
                        ' ColorControl, which are writable.
                        Case ColorControlEnum.WBAuto.ToString
                            NewFeature = GenerateFeature(featureName, FeatureTypeEnum.IEnumeration, FeatureIntValueTypeEnum.NotInt, FeatureVisibilityEnum.Beginner, FeatureAccessModeEnum.IsReadOnly)
                            AddFeature("ColorControl", NewFeature)

                        ' One-shot white balance and the white-balance window are write-only
                        ' commands, not values.
                        Case ColorControlEnum.WBOnce.ToString,
                                ColorControlEnum.WBWindow.ToString
                            NewFeature = GenerateFeature(featureName, FeatureTypeEnum.ICommand, FeatureIntValueTypeEnum.NotInt, FeatureVisibilityEnum.Beginner, FeatureAccessModeEnum.IsWriteOnly)
                            AddFeature("ColorControl", NewFeature)

                        ' The per-channel gains and saturation are writable Int values.
                        Case ColorControlEnum.RGain.ToString,
                                ColorControlEnum.GGain.ToString,
                                ColorControlEnum.BGain.ToString,
                                ColorControlEnum.Saturation.ToString
                            NewFeature = GenerateFeature(featureName, FeatureTypeEnum.IInteger, FeatureIntValueTypeEnum.Int, FeatureVisibilityEnum.Beginner, FeatureAccessModeEnum.ReadWrite)
                            AddFeature("ColorControl", NewFeature)

                        ' ColorTemperatureIndex is a writable enumeration under ColorControl.
                        Case ColorControlEnum.ColorTemperatureIndex.ToString
                            NewFeature = GenerateFeature(featureName, FeatureTypeEnum.IEnumeration, FeatureIntValueTypeEnum.NotInt, FeatureVisibilityEnum.Beginner, FeatureAccessModeEnum.ReadWrite)
                            AddFeature("ColorControl", NewFeature)

                        ' All three line features, including LineStatus, are created as writable
                        ' enumerations in DigitalIOControl.
                        Case DigitalIOControlEnum.LineSelector.ToString,
                                DigitalIOControlEnum.LineMode.ToString,
                                DigitalIOControlEnum.LineStatus.ToString
                            NewFeature = GenerateFeature(featureName, FeatureTypeEnum.IEnumeration, FeatureIntValueTypeEnum.NotInt, FeatureVisibilityEnum.Beginner, FeatureAccessModeEnum.ReadWrite)
                            AddFeature("DigitalIOControl", NewFeature)

                        ' Each correction has a writable boolean enable switch here, paired with a
                        ' write-only command of the matching name in the next case.
                        Case ShadowCorrectionEnum.LensDistortionCorrectionEnable.ToString,
                                ShadowCorrectionEnum.DeadPixelCorrectionEnable.ToString,
                                ShadowCorrectionEnum.FlatFieldCorrectionEnable.ToString
                            NewFeature = GenerateFeature(featureName, FeatureTypeEnum.IBoolean, FeatureIntValueTypeEnum.NotInt, FeatureVisibilityEnum.Beginner, FeatureAccessModeEnum.ReadWrite)
                            AddFeature("ShadowCorrection", NewFeature)

                        ' These correction commands are write-only with Beginner visibility.
                        Case ShadowCorrectionEnum.LensDistortionCorrection.ToString,
                                ShadowCorrectionEnum.DeadPixelCorrection.ToString,
                                ShadowCorrectionEnum.FlatFieldCorrection.ToString
                            NewFeature = GenerateFeature(featureName, FeatureTypeEnum.ICommand, FeatureIntValueTypeEnum.NotInt, FeatureVisibilityEnum.Beginner, FeatureAccessModeEnum.IsWriteOnly)
                            AddFeature("ShadowCorrection", NewFeature)

                        ' The user set selector and load mode are writable enumerations.
                        Case UserSetControlEnum.UserSetSelector.ToString,
                                UserSetControlEnum.UserSetLoadMode.ToString
                            NewFeature = GenerateFeature(featureName, FeatureTypeEnum.IEnumeration, FeatureIntValueTypeEnum.NotInt, FeatureVisibilityEnum.Beginner, FeatureAccessModeEnum.ReadWrite)
                            AddFeature("UserSetControl", NewFeature)

                        ' Save and default are write-only commands.
                        Case UserSetControlEnum.UserSetSave.ToString,
                                UserSetControlEnum.UserSetDefault.ToString
                            NewFeature = GenerateFeature(featureName, FeatureTypeEnum.ICommand, FeatureIntValueTypeEnum.NotInt, FeatureVisibilityEnum.Beginner, FeatureAccessModeEnum.IsWriteOnly)
                            AddFeature("UserSetControl", NewFeature)

                        ' SaveOnExitProgram is the last case and a writable boolean. Names after
                        ' it in m_ICAMValidFeatures that match no case fall through without
                        ' effect.
                        Case UserSetControlEnum.SaveOnExitProgram.ToString
                            NewFeature = GenerateFeature(featureName, FeatureTypeEnum.IBoolean, FeatureIntValueTypeEnum.NotInt, FeatureVisibilityEnum.Beginner, FeatureAccessModeEnum.ReadWrite)
                            AddFeature("UserSetControl", NewFeature)

                    End Select
                End If
            Next
        End If
    End Sub


End Class
