' Declares delegate types on the main form whose signatures match methods taking device info by
' reference, five message strings, a status text with a tag, or no arguments.
Imports NorneTia
Imports SysCGI.CGIClient.ISAPI

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    Public Delegate Sub InitFeatureFormDelegate(ByRef devInfo As ClsDBDevices.DBDeviceInfo)

    Private Delegate Sub InsertRespMsgTextDelegate(ByVal typeStr As String, ByVal devName As String, ByVal channel As String,
                                                   ByVal userName As String, ByVal msg As String)

    Private Delegate Sub SetTsslblMsgTextDelegate(ByVal text As String, ByVal tag As Object)

    Private Delegate Sub DlgSetVisibleTrue()

End Class
