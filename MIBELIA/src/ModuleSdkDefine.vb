''' <summary>
''' Names of the CNICAM camera SDK (ClsChinaVision) that ClsICamCtrl and ClsChinaVision use
''' unqualified; the values are those of ClsChinaVision's constants.
''' </summary>
Public Module ModuleSdkDefine

    Public Const CAMERA_STATUS_SUCCESS As Integer = ClsChinaVision.CAMERA_STATUS_SUCCESS

    ''' <summary>File types of CameraSaveImage.</summary>
    Public Enum emSdkFileType
        FILE_JPG = ClsChinaVision.FILE_JPG
        FILE_BMP = ClsChinaVision.FILE_BMP
        FILE_PNG = ClsChinaVision.FILE_PNG
    End Enum

    ''' <summary>
    ''' ICamInfoStructure.type of a camera found through ClsChinaVision. Not 1, which marks a GenTL
    ''' camera of ClsMvCamCtrl; the number is the device type the list shows for it (CNICAM).
    ''' </summary>
    Public Enum EMCAMTYPE
        type_chinaVision = ClsDBDevices.DeviceTypeEnum.CNICAM
    End Enum

End Module
