Option Compare Text

Imports System.IO
Imports System.Management
Imports System.Threading
Imports GSXml
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports NorneTia
Imports System.Xml

Partial Public Class ClsICamCtrl

    ''' <summary>
    ''' Reads the bauderates that the camera supports over the CAM link connection.
    ''' </summary>
    ''' <param name="pnBaudrateAblity">The supported baudrates</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function CAML_GetSupportBaudrates(ByRef pnBaudrateAblity As UInteger) As Integer
        ' Integer.MinValue is the "no handle" signal shared by all wrappers in this class. Callers
        ' that only test for non-zero will treat it as an ordinary failure.
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CAML_GetSupportBaudrates(m_ICamHandle, pnBaudrateAblity)
    End Function
    ''' <summary>
    ''' Alternate spelling of CAML_GetSupportBaudrates with identical behaviour. Both reach the same
    ''' SDK entry point, so either name can be used.
    ''' </summary>
    Public Function CAML_GetSupportBauderates(ByRef pnBaudrateAblity As UInteger) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CAML_GetSupportBaudrates(m_ICamHandle, pnBaudrateAblity)
    End Function
#Disable Warning BC42301 ' XML comment has a tag that is not valid for the language or has invalid syntax.
    ''' <summary>
    ''' Sets the timeout for registry read/write for camlink under given ICamhandle.
    ''' </summary>
#Enable Warning BC42301 ' XML comment has a tag that is not valid for the language or has invalid syntax.
    ''' <param name="nMillisec">Timeout value, recommend value by default, the unit is Ms</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function CAML_SetGenCPTimeOut(ByVal nMillisec As UInteger) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CAML_SetGenCPTimeOut(m_ICamHandle, nMillisec)
    End Function
#Disable Warning BC42301 ' XML comment has a tag that is not valid for the language or has invalid syntax.
    ''' <summary>
    ''' Sets the size of package one USB data agreement block is divided into, default value is 1048576 bytes by default, and 8192 bytes of minimum support number
    ''' </summary>
#Enable Warning BC42301 ' XML comment has a tag that is not valid for the language or has invalid syntax.
    ''' <param name="nTransferSize">Package size</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function USB_SetTransferSize(ByRef nTransferSize As UInteger) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_USB_SetTransferSize(m_ICamHandle, nTransferSize)
    End Function
    ''' <summary>
    ''' Gets the current size of USB data package
    ''' </summary>
    ''' <param name="pTransferSize">Package size</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function USB_GetTransferSize(ByRef pTransferSize As UInteger) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_USB_GetTransferSize(m_ICamHandle, pTransferSize)
    End Function
#Disable Warning BC42301 ' XML comment has a tag that is not valid for the language or has invalid syntax.
    ''' <summary>
    ''' Sets the number of concurrent data packages using USB3.0 protocol, there are two to ten concurrent packages by default
    ''' </summary>
    ''' <param name="nTransferWays">Concurrent data packages, one by default, two to ten by default</param>
#Enable Warning BC42301 ' XML comment has a tag that is not valid for the language or has invalid syntax.
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function USB_SetTransferWays(ByVal nTransferWays As UInteger) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_USB_SetTransferWays(m_ICamHandle, nTransferWays)
    End Function
    ''' <summary>
    ''' Gets the number of concurrent data package in current USB3.0 protocol
    ''' </summary>
    ''' <param name="pTransferWays">Concurrent data packages</param>
    Public Function USB_GetTransferWays(ByRef pTransferWays As UInteger) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_USB_GetTransferWays(m_ICamHandle, pTransferWays)
    End Function
    ''' <summary>
    ''' Register Exception inStreaming pipeline callback function
    ''' </summary>
    ''' <param name="cbException">Exception message callback function</param>
    ''' <param name="pUser">User defined variable</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function USB_RegisterStreamExceptionCallBack(ByVal cbException As ClsMvCamCtrl.cbStreamException, ByVal pUser As IntPtr) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_USB_RegisterStreamExceptionCallBack(m_ICamHandle, cbException, pUser)
    End Function
    ''' <summary>
    ''' Sets the number of urb event channel in current USB3.0 protocol which is used to reported USB event
    ''' </summary>
    ''' <param name="nEventNodeNum">Number of urb event channel</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function USB_SetEventNodeNum(ByVal nEventNodeNum As UInteger) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_USB_SetEventNodeNum(m_ICamHandle, nEventNodeNum)
    End Function
    ''' <summary>
    ''' Sets the timeout for Control-channel for usb protocol; reserved with the value, could not call
    ''' </summary>
    ''' <param name="nMills">Timeout in distinct milliseconds</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function USB_SetSyncTimeOut(ByVal nMills As UInteger) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_USB_SetSyncTimeOut(m_ICamHandle, nMills)
    End Function
    ''' <summary>
    ''' Gets the timeout of Control-channel for usb protocol
    ''' </summary>
    ''' <param name="pnMills">Timeout in distinct milliseconds</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function USB_GetSyncTimeOut(ByRef pnMills As UInteger) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_USB_GetSyncTimeOut(m_ICamHandle, pnMills)
    End Function
    ''' <summary>
    ''' Save image to system, Support Bmp, Jpeg, Png, Tiff, Note :BMP, PNG, TIFF format does not support saving of GigE camera raw data. However, the graph of Bayer format is supported, which can be converted to BMP, PNG and TIFF format
    ''' </summary>
    ''' <param name="stSaveParam">The parameter that related to the Saving image</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function SaveImageEx(ByRef stSaveParam As ClsMvCamCtrl.MV_SAVE_IMAGE_PARAM_EX) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        ' Calls the SDK's SaveImageEx2 entry even though the wrapper is named SaveImageEx, so
        ' stSaveParam must be laid out for that call.
        Return ClsMvCamCtrl.MV_CC_SaveImageEx2(m_ICamHandle, stSaveParam)
    End Function
    ''' <summary>
    ''' Saves the dot cloud data to the system
    ''' </summary>
    ''' <param name="stPointDataParam">Dot cloud related parameters</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function SavePointCloudData(ByRef stPointDataParam As ClsMvCamCtrl.MV_SAVE_POINT_CLOUD_PARAM) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CC_SavePointCloudData(m_ICamHandle, stPointDataParam)
    End Function
    ''' <summary>
    ''' Rotates the image
    ''' </summary>
    ''' <param name="stRotateParam">Rotating related parameters</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function RotateImage(ByRef stRotateParam As ClsMvCamCtrl.MV_CC_ROTATE_IMAGE_PARAM) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CC_RotateImage(m_ICamHandle, stRotateParam)
    End Function
    ''' <summary>
    ''' Flips the image
    ''' </summary>
    ''' <param name="stFlipParam">Picture overturning parameter structure </param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function FlipImage(ByRef stFlipParam As ClsMvCamCtrl.MV_CC_FLIP_IMAGE_PARAM) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CC_FlipImage(m_ICamHandle, stFlipParam)
    End Function
    ''' <summary>
    ''' Pixel format conversion: Converts original image data to the data for the specific pixel format.
    ''' </summary>
    ''' <param name="stCvtParam">The structure that related to the converting image parameters</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function ConvertPixelType(ByRef stCvtParam As ClsMvCamCtrl.MV_CC_PIXEL_CONVERT_PARAM) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CC_ConvertPixelType(m_ICamHandle, stCvtParam)
    End Function
    ''' <summary>
    ''' SDK can ROI to image data in BAYER format, and the removal can be divided into two levels. This interface is used to set the algorithmic effects of removal.
    ''' </summary>
    ''' <param name="nBayerCvtQuality">Set The parameter for Bayer demasicing</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function SetBayerCvtQuality(ByVal nBayerCvtQuality As UInteger) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CC_SetBayerCvtQuality(m_ICamHandle, nBayerCvtQuality)
    End Function
    ''' <summary>
    ''' SDK can ROI to image data in BAYER format. This interface is used to set the filtering and detachment operation.
    ''' </summary>
    ''' <param name="bFilterEnable">Enable filter function</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function SetBayerFilterEnable(ByVal bFilterEnable As Boolean) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CC_SetBayerFilterEnable(m_ICamHandle, bFilterEnable)
    End Function
    ''' <summary>
    ''' Set GammaParam Value to CC
    ''' </summary>
    ''' <param name="enSrcPixelType">image Pixel Format</param>
    ''' <param name="fGammaValue">Gamma value(0.1~4.0)</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function MV_CC_SetGammaValue(ByVal enSrcPixelType As ClsMvCamCtrl.MvGvspPixelType, ByVal fGammaValue As Single) As Integer
        ' The wrapper keeps the SDK's own name, MV_CC_SetGammaValue, unlike the other wrappers,
        ' which drop the MV_CC_ prefix.
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CC_SetGammaValue(m_ICamHandle, enSrcPixelType, fGammaValue)
    End Function
    ''' <summary>
    ''' SDK can ROI to image data in BAYER format, and the removal can be divided into two levels. This interface is used to set the algorithmic effects of removal.
    ''' </summary>
    ''' <param name="stGammaParam">Gamma value</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function SetBayerGammaParam(ByRef stGammaParam As ClsMvCamCtrl.MV_CC_GAMMA_PARAM) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CC_SetBayerGammaParam(m_ICamHandle, stGammaParam)
    End Function
    ''' <summary>
    ''' SDK can ROI to image data in BAYER format, and the removal can be divided into two levels. This interface is used to set the algorithmic effects of removal.
    ''' </summary>
    ''' <param name="stCCMParam">Color correction parameters</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function SetBayerCCMParam(ByRef stCCMParam As ClsMvCamCtrl.MV_CC_CCM_PARAM) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CC_SetBayerCCMParam(m_ICamHandle, stCCMParam)
    End Function
    ''' <summary>
    ''' Set Color Correction Matrix
    ''' </summary>
    ''' <param name="stCCMParam">Color correction parameters</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function SetBayerCCMParamEx(ByRef stCCMParam As ClsMvCamCtrl.MV_CC_CCM_PARAM_EX) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CC_SetBayerCCMParamEx(m_ICamHandle, stCCMParam)
    End Function
    ''' <summary>
    ''' Improves the image contrast by stretching it
    ''' </summary>
    ''' <param name="stContrastParam">Contrast parameters</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function ImageContrast(ByRef stContrastParam As ClsMvCamCtrl.MV_CC_CONTRAST_PARAM) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CC_ImageContrast(m_ICamHandle, stContrastParam)
    End Function
    ''' <summary>
    ''' Decode high frame rate data
    ''' </summary>
    ''' <param name="stDecodeParam">Decoding high frame rate data parameter structure</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function HB_Decode(ByRef stDecodeParam As ClsMvCamCtrl.MV_CC_HB_DECODE_PARAM) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CC_HB_Decode(m_ICamHandle, stDecodeParam)
    End Function
    ''' <summary>
    ''' Draw rectangle
    ''' </summary>
    ''' <param name="stRectInfo">Rectangle parameters</param>
    ''' <returns>MV_OK (0)表示成功, 非0表示错误</returns>
    Public Function DrawRect(ByRef stRectInfo As ClsMvCamCtrl.MVCC_RECT_INFO) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CC_DrawRect(m_ICamHandle, stRectInfo)
    End Function
    ''' <summary>
    ''' Drawing a circle
    ''' </summary>
    ''' <param name="stCircleInfo">Circle parameters</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function DrawCircle(ByRef stCircleInfo As ClsMvCamCtrl.MVCC_CIRCLE_INFO) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CC_DrawCircle(m_ICamHandle, stCircleInfo)
    End Function
    ''' <summary>
    ''' 画线
    ''' </summary>
    ''' <param name="stLinesInfo">线条坐标信息</param>
    ''' <returns>MV_OK (0); else error code</returns>
    Public Function DrawLines(ByRef stLinesInfo As ClsMvCamCtrl.MVCC_LINES_INFO) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CC_DrawLines(m_ICamHandle, stLinesInfo)
    End Function
    ''' <summary>
    ''' Save feature to xml file
    ''' </summary>
    ''' <param name="strFileName">Saving path and file name</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function FeatureSave(ByVal strFileName As String) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CC_FeatureSave(m_ICamHandle, strFileName)
    End Function
    ''' <summary>
    ''' Load feature from XML file
    ''' </summary>
    ''' <param name="strFileName">File path and file name</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function FeatureLoad(ByVal strFileName As String) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CC_FeatureLoad(m_ICamHandle, strFileName)
    End Function
    ''' <summary>
    ''' Reads the file from camera
    ''' </summary>
    ''' <param name="stFileAccess">File access parameters structure</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function FileAccessRead(ByRef stFileAccess As ClsMvCamCtrl.MV_CC_FILE_ACCESS) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CC_FileAccessRead(m_ICamHandle, stFileAccess)
    End Function
    ''' <summary>
    ''' Reads the file from camera
    ''' </summary>
    ''' <param name="stFileAccessEx">File access parameters structure</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function FileAccessReadEx(ByRef stFileAccessEx As ClsMvCamCtrl.MV_CC_FILE_ACCESS_EX) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CC_FileAccessReadEx(m_ICamHandle, stFileAccessEx)
    End Function
    ''' <summary>
    ''' Write file to the camera
    ''' </summary>
    ''' <param name="stFileAccess">File access parameters structure</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function FileAccessWrite(ByRef stFileAccess As ClsMvCamCtrl.MV_CC_FILE_ACCESS) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CC_FileAccessWrite(m_ICamHandle, stFileAccess)
    End Function
    ''' <summary>
    ''' Write file to the camera
    ''' </summary>
    ''' <param name="stFileAccessEx">File access parameters structure</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function FileAccessWriteEx(ByRef stFileAccessEx As ClsMvCamCtrl.MV_CC_FILE_ACCESS_EX) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CC_FileAccessWriteEx(m_ICamHandle, stFileAccessEx)
    End Function
    ''' <summary>
    ''' Gets progress of read/write file
    ''' </summary>
    ''' <param name="stFileAccessProgress">File access progress</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function GetFileAccessProgress(ByRef stFileAccessProgress As ClsMvCamCtrl.MV_CC_FILE_ACCESS_PROGRESS) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CC_GetFileAccessProgress(m_ICamHandle, stFileAccessProgress)
    End Function
    ''' <summary>
    ''' Opens the specific camera GUI
    ''' </summary>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function OpenParamsGUI() As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CC_OpenParamsGUI(m_ICamHandle)
    End Function
    ''' <summary>
    ''' Same guard as the other wrappers: Integer.MinValue with no handle, otherwise the SDK's
    ''' ReconstructImage status.
    ''' </summary>
    Public Function ReconstructImage(ByRef stReconstructParam As ClsMvCamCtrl.MV_RECONSTRUCT_IMAGE_PARAM) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CC_ReconstructImage(m_ICamHandle, stReconstructParam)
    End Function
    ''' <summary>
    ''' Gets the integer value
    ''' </summary>
    ''' <param name="strKey">Node name</param>
    ''' <param name="stValue">Return value</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function GetIntValueEx(ByVal strKey As String, ByRef stValue As ClsMvCamCtrl.MVCC_INTVALUE_EX) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CC_GetIntValueEx(m_ICamHandle, strKey, stValue)
    End Function
    ''' <summary>
    ''' Sets the integer value
    ''' </summary>
    ''' <param name="strKey">Node name</param>
    ''' <param name="nValue">Set Value</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function SetIntValueEx(ByVal strKey As String, ByVal nValue As Long) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CC_SetIntValueEx(m_ICamHandle, strKey, nValue)
    End Function
    ''' <summary>
    ''' Gets the enumerated value
    ''' </summary>
    Public Function GetEnumValueEx(ByVal strKey As String) As ClsMvCamCtrl.MVCC_ENUMVALUE
        ' With no handle this returns Nothing rather than an error code, so callers cannot tell
        ' "no camera" from an empty result by the return value alone.
        If m_ICamHandle = IntPtr.Zero Then
            Return Nothing
        End If
        Dim stValue As New ClsMvCamCtrl.MVCC_ENUMVALUE()
        ' On failure this returns Nothing, the same as when there is no handle.
        If GetEnumValue(strKey, stValue) <> 0 Then
            Return Nothing
        End If
        Return stValue
    End Function
    ''' <summary>
    ''' Gets the enumerated value
    ''' </summary>
    ''' <param name="strKey">Node name</param>
    ''' <param name="stValue">Return value</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function GetEnumValue(ByVal strKey As String, ByRef stValue As ClsMvCamCtrl.MVCC_ENUMVALUE) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CC_GetEnumValue(m_ICamHandle, strKey, stValue)
    End Function
    ''' <summary>
    ''' Sets the enumerated value
    ''' </summary>
    ''' <param name="strKey">Node name</param>
    ''' <param name="nValue">Set Value</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function SetEnumValue(ByVal strKey As String, ByVal nValue As UInteger) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CC_SetEnumValue(m_ICamHandle, strKey, nValue)
    End Function
    ''' <summary>
    ''' Gets the enumerated entry
    ''' </summary>
    ''' <param name="strKey">Key (compatibility purposes)</param>
    ''' <param name="stEnumEntry">Value (compatibility purposes)</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function GetEnumEntrySymbolic(ByVal strKey As String, ByRef stEnumEntry As ClsMvCamCtrl.MVCC_ENUMENTRY) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CC_GetEnumEntrySymbolic(m_ICamHandle, strKey, stEnumEntry)
    End Function
    ''' <summary>
    ''' Sets the enumerated value by its string entry
    ''' </summary>
    ''' <param name="strKey">Key (corresponding node name)</param>
    ''' <param name="strValue">Value (corresponded string entry value)</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function SetEnumValueByString(ByVal strKey As String, ByVal strValue As String) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CC_SetEnumValueByString(m_ICamHandle, strKey, strValue)
    End Function
    ''' <summary>
    ''' Gets the Float value
    ''' </summary>
    ''' <param name="strKey">Node name</param>
    ''' <param name="stValue">Return value</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function GetFloatValue(ByVal strKey As String, ByRef stValue As ClsMvCamCtrl.MVCC_FLOATVALUE) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CC_GetFloatValue(m_ICamHandle, strKey, stValue)
    End Function
    ''' <summary>
    ''' Sets the Float value
    ''' </summary>
    ''' <param name="strKey">Node name</param>
    ''' <param name="fValue">Set value (the ranges or legality of the corresponding node value)</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function SetFloatValue(ByVal strKey As String, ByVal fValue As Single) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CC_SetFloatValue(m_ICamHandle, strKey, fValue)
    End Function
    ''' <summary>
    ''' Gets the bool value
    ''' </summary>
    ''' <param name="strKey">Node name</param>
    ''' <param name="pbValue">Return Value</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function GetBoolValue(ByVal strKey As String, ByRef pbValue As Boolean) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CC_GetBoolValue(m_ICamHandle, strKey, pbValue)
    End Function
    ''' <summary>
    ''' Sets the bool value
    ''' </summary>
    ''' <param name="strKey">Node name</param>
    ''' <param name="bValue">Set Value</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function SetBoolValue(ByVal strKey As String, ByVal bValue As Boolean) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CC_SetBoolValue(m_ICamHandle, strKey, bValue)
    End Function
    ''' <summary>
    ''' Gets the string value
    ''' </summary>
    ''' <param name="strKey">Node name</param>
    ''' <param name="stValue">Return Value</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function GetStringValue(ByVal strKey As String, ByRef stValue As ClsMvCamCtrl.MVCC_STRINGVALUE) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CC_GetStringValue(m_ICamHandle, strKey, stValue)
    End Function
    ''' <summary>
    ''' Sets the string value
    ''' </summary>
    ''' <param name="strKey">Node name</param>
    ''' <param name="strValue">Set Value</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function SetStringValue(ByVal strKey As String, ByVal strValue As String) As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CC_SetStringValue(m_ICamHandle, strKey, strValue)
    End Function
    ''' <summary>
    ''' Sets the command value
    ''' </summary>
    ''' <param name="strKey">Node name</param>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function SetCommandValue(ByVal strKey As String) As Integer
        ' ICAM and CNICAM take different paths here. The device type is tested before the handle,
        ' so CNICAM commands are sent even when m_ICamHandle is IntPtr.Zero, because that branch
        ' uses CNICamHandle instead. Any other device type does nothing and returns -1.
        If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM Then
            If m_ICamHandle = IntPtr.Zero Then
                Return Integer.MinValue
            End If
            Return ClsMvCamCtrl.MV_CC_SetCommandValue(m_ICamHandle, strKey)
        ElseIf m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
            ' Option Compare Text makes this Select Case compare strings without regard to case,
            ' so "acquisitionstart" also matches. Only AcquisitionStart and AcquisitionStop are
            ' acted on; every other key is ignored without notice.
            Select Case strKey
                Case AcquisitionControlEnum.AcquisitionStart.ToString()
                    Return ClsChinaVision.CameraPlay(CNICamHandle)
                Case AcquisitionControlEnum.AcquisitionStop.ToString()
                    Return ClsChinaVision.CameraStop(CNICamHandle)
            End Select
        End If
        ' CNICAM paths that called CameraPlay or CameraStop return its status above; other keys and
        ' other device types end here.
        Return -1
    End Function
    ''' <summary>
    ''' Device is invalid, in order to obtain the latest value of the device, you need to invalidate the node cache
    ''' </summary>
    ''' <returns>MV_OK (0) when OK, else error code</returns>
    Public Function InvalidateNodes() As Integer
        If m_ICamHandle = IntPtr.Zero Then
            Return Integer.MinValue
        End If
        Return ClsMvCamCtrl.MV_CC_InvalidateNodes(m_ICamHandle)
    End Function

#Region "ICAM Features"
    ''' <summary>
    ''' Nothing until LoadICAMFeatureXML succeeds, and reset to Nothing when it runs with no handle.
    ''' </summary>
    Public ReadOnly Property ICAMFeatureDoc As ClsXmlDocument
        Get
            Return m_ICAMFeatureDoc
        End Get
    End Property
    ''' <summary>
    ''' Nothing until LoadICAMFeatures has built the tree for an ICAM device.
    ''' </summary>
    Public ReadOnly Property RootNode As FeatureNode
        Get
            Return m_RootNode
        End Get
    End Property

    ''' <summary>
    ''' Fetches the device's GenICam feature description and parses it into m_ICAMFeatureDoc.
    ''' Returns True only when a non-empty XML string was read and handed to LoadXml. With no
    ''' handle, both cached fields are cleared and ICAMFeatureDoc returns Nothing.
    ''' </summary>
    Public Function LoadICAMFeatureXML() As Boolean
        If m_ICamHandle <> IntPtr.Zero Then
            Dim pBufForDriverAddr As IntPtr = New IntPtr
            ' Fixed read buffer of 2 * 1024 * 1024 = 2,097,152 bytes, allocated in unmanaged
            ' memory for the SDK to write into.
            Dim bufSize As UInteger = 2 * 1024 * 1024
            Dim stReadCnt As UInteger
            pBufForDriverAddr = Runtime.InteropServices.Marshal.AllocHGlobal(CInt(bufSize))
            ' A failed read releases the buffer and returns False.
            If GetGenICamXML(pBufForDriverAddr, bufSize, stReadCnt) <> 0 Then
                Runtime.InteropServices.Marshal.FreeHGlobal(pBufForDriverAddr)
                Return False
            End If
            ' Only the stReadCnt bytes the SDK wrote are read; trailing zero bytes are trimmed.
            m_ICAMFeatureXML = Runtime.InteropServices.Marshal.PtrToStringAnsi(pBufForDriverAddr, CInt(stReadCnt)).TrimEnd(ChrW(0))
            ' PtrToStringAnsi has already copied the text into a managed string, so the unmanaged
            ' buffer can be released before parsing. Moving this line later would leak the buffer
            ' on the early-return paths.
            Runtime.InteropServices.Marshal.FreeHGlobal(pBufForDriverAddr)
            ' An empty result also covers a read count of zero, so an SDK call that
            ' wrote nothing is treated as failure here.
            If Not String.IsNullOrEmpty(m_ICAMFeatureXML) Then
                m_ICAMFeatureDoc = New ClsXmlDocument
                m_ICAMFeatureDoc.LoadXml(m_ICAMFeatureXML)
                Return True
            Else
                Return False
            End If
        Else
            ' Clearing both fields here means a disconnected camera never exposes an old feature
            ' document.
            m_ICAMFeatureXML = Nothing
            m_ICAMFeatureDoc = Nothing
            Return False
        End If
    End Function

    ''' <summary>
    ''' Resets m_ICAMExistsFeatures on every call, so earlier entries do not carry over. ICAM builds
    ''' m_RootNode from the device's root node; CNICAM goes through VerifyICAMFeatures instead.
    ''' Other device types leave m_RootNode as it was.
    ''' </summary>
    Private Sub LoadICAMFeatures()
        m_ICAMExistsFeatures = New List(Of String)
        ' The device type is read from m_DeviceInfo, so it must be set before this runs.
        If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM Then
            m_RootNode = GetFeatureNode(GetRootNode)
        ElseIf m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
            VerifyICAMFeatures()
        End If
    End Sub
    ''' <summary>
    ''' A category node is a feature of type ICategory with NotInt, Beginner visibility and
    ''' NotImplemented access. It exists only to group child features for AddFeature.
    ''' </summary>
    Private Function GenerateCategory(ByVal featureName As String) As FeatureNode
        Return GenerateFeature(featureName, FeatureTypeEnum.ICategory, FeatureIntValueTypeEnum.NotInt, FeatureVisibilityEnum.Beginner, FeatureAccessModeEnum.NotImplemented)
    End Function
    ''' <summary>
    ''' Only copies the given values onto a new FeatureNode. Features, the children array, is left
    ''' unset; AddFeature creates it on the first append.
    ''' </summary>
    Private Function GenerateFeature(ByVal featureName As String, ByVal featureType As FeatureTypeEnum, ByVal featureIntValueType As FeatureIntValueTypeEnum, ByVal featureVisibility As FeatureVisibilityEnum, ByVal featureAccessMode As FeatureAccessModeEnum) As FeatureNode
        Dim feature As New FeatureNode
        feature.FeatureName = featureName
        feature.FeatureType = featureType
        feature.FeatureIntValueType = featureIntValueType
        feature.FeatureVisibility = featureVisibility
        feature.FeatureAccessMode = featureAccessMode
        Return feature
    End Function
    ''' <summary>
    ''' Appends a feature under the top-level category of m_RootNode whose name equals featureName.
    ''' Only direct children of the root are searched, and the comparison ignores case because of
    ''' Option Compare Text. If m_RootNode is Nothing, or no child has that name, the feature is
    ''' dropped and nothing reports it.
    ''' </summary>
    Private Sub AddFeature(ByVal featureName As String, ByVal feature As FeatureNode)
        If m_RootNode Is Nothing = False Then
            ' m_RootNode.Features must already be an array. A root with no children array fails on
            ' .Length before any match is tried.
            For i As Integer = 0 To m_RootNode.Features.Length - 1
                If m_RootNode.Features(i).FeatureName = featureName Then
                    If m_RootNode.Features(i).Features Is Nothing Then
                        ' The first child creates a one-element array. ReDim x(0) declares upper
                        ' bound 0, which means length 1.
                        ReDim m_RootNode.Features(i).Features(0)
                    Else
                        ' Each append grows the array by exactly one. For example, Length 3
                        ' becomes upper bound 3, so the length is 4 and the new slot is index 3.
                        ' Every append copies the array, so adding n features costs on the order
                        ' of n² copies.
                        ReDim Preserve m_RootNode.Features(i).Features(m_RootNode.Features(i).Features.Length)
                    End If
                    ' The new feature always goes in the last slot, after the existing children,
                    ' so categories keep their features in the order they were added.
                    m_RootNode.Features(i).Features(m_RootNode.Features(i).Features.Length - 1) = feature
                    ' Only the first matching category gets the feature. If two top-level
                    ' categories share a name, the later one is never filled.
                    Exit For
                End If
            Next
        End If
    End Sub


#End Region


End Class
