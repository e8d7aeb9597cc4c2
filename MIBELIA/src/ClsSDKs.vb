''' <summary>
''' The program's classes for the network-camera SDKs. The SDK functions, structures, constants and
''' callbacks are inherited (stubs/NetCamSDK: HCNetSDK, PlayCtrlSDK, SadpSDK); the error texts come from
''' lang.db's sdk units, by error number.
''' </summary>
Public Class ClsHCNet
    Inherits HCNetSDK

    Public Shared Function NET_DVR_GetLastErrorMsg() As String
        Return G_LangWK.GetUnit("sdk").GetUnit("HCNetSDK").GetUnit("ErrorCode").GetUnit(NET_DVR_GetLastError()).GetText()
    End Function
End Class

Public Class ClsPlayCtrl
    Inherits PlayCtrlSDK

    Public Shared Function PlayM4_GetLastErrorMsg(nPort As Integer) As String
        Return G_LangWK.GetUnit("sdk").GetUnit("PlayCtrl").GetUnit("ErrorCode").GetUnit(PlayM4_GetLastError(nPort)).GetText()
    End Function
End Class

Public Class ClsSADP
    Inherits SadpSDK

    Public Shared Function SADP_GetLastErrorMsg() As String
        Return G_LangWK.GetUnit("sdk").GetUnit("Sadp").GetUnit("ErrorCode").GetUnit(SADP_GetLastError()).GetText()
    End Function
End Class
