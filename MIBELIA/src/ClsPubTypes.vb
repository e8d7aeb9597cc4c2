''' <summary>
''' Types shared by the program's settings, trees and timers.
''' </summary>
Public Module ClsPubTypes

    Public Enum PictureFormatEnum
        BMP
        JPG
        RAW
        TIFF
    End Enum

    Public Enum PictureQualityEnum
        Best = 0
        Preferably = 1
        Normal = 2
    End Enum

    Public Enum VideoFormatEnum
        MP4
        ASF
    End Enum

    Public Enum RecordModeEnum
        Size = 0
        Duration = 1
    End Enum

    Public Enum PreviewQualityEnum
        Smooth = 0
        HD = 1
        Automatic = 2
    End Enum

    ''' <summary>Kinds of node in the monitor-points tree; a node's Name starts with its kind.</summary>
    Public Enum TreeNodeTypeEnum
        Root
        Point
        Device
        Channel
        Aid
        RealM
        RealS
        DelayM
        DelayS
        Config
    End Enum

End Module

Public Class ClsCommon

    ''' <summary>Units of the timed capture settings, stored as "0", "1", "2".</summary>
    Public Enum TimeUnitEnum
        Second = 0
        Minute = 1
        Hour = 2
    End Enum

End Class
