' Lists device abilities in a tree and, on double-click, queries the device behind LoginID for the
' selected one. Each node stores its ability code in its Name after its label. The query strips
' the label off again and builds an XML request for that code. The request is then copied to
' unmanaged memory for the SDK call.
Option Compare Text
Imports System.Runtime.InteropServices

Public Class CtlDeviceAbilities

    ''' <summary>
    ''' Session handle passed to the SDK query; set it before any node is double-clicked.
    ''' </summary>
    Public Property LoginID As Integer

    Private Sub InitTvDeviceAbilities()
        Dim tmpNode As TreeNode

        tmpNode = New TreeNode
        ' Name is the label followed by the numeric code, which GetDeviceAbilities recovers by
        ' removing the label.
        tmpNode.Name = "DEVICE_ABILITY_INFO" & DEVICE_ABILITY_INFO
        tmpNode.Text = "DEVICE_ABILITY_INFO"
        tmpNode.Tag = ""
        Me.TvDeviceAbilities.Nodes.Add(tmpNode)
    End Sub

    Private Sub GetDeviceAbilities()
        Dim iDeviceAbilities As UInteger
        Dim sDeviceAbilitiesType As String = "<?xml version=""1.0"" encoding=""utf-8""?>"
        Dim pInBuffer As IntPtr
        Dim iInBufferSize As UInteger
        Dim sOutBuffer As String = ""
        Dim iOutBufferSize As UInteger
        Dim pOutBuffer As IntPtr
        Dim FindNode As TreeNode = Me.TvDeviceAbilities.SelectedNode

        If FindNode IsNot Nothing Then
            ' Stripping the label leaves just the code digits. With no selected node, the code
            ' stays 0 and only the XML declaration is sent.
            iDeviceAbilities = Replace(FindNode.Name, FindNode.Text, "")
            Select Case iDeviceAbilities
                Case DEVICE_ABILITY_INFO
                    sDeviceAbilitiesType = sDeviceAbilitiesType + vbCrLf + "<PTZAbility version= ""2.0"">"
                    sDeviceAbilitiesType = sDeviceAbilitiesType + vbCrLf + "<channelNO>1</channelNO></PTZAbility>"
                Case Else

            End Select
        End If
        pInBuffer = Marshal.StringToHGlobalAnsi(sDeviceAbilitiesType)
        ' Byte count under the ANSI code page, matching the unmanaged copy made above.
        iInBufferSize = System.Text.Encoding.Default.GetBytes(sDeviceAbilitiesType).Length
        ClsHCNet.NET_DVR_GetDeviceAbility(LoginID, iDeviceAbilities, pInBuffer, iInBufferSize, pOutBuffer, iOutBufferSize)
        ' Freed only after the SDK call returns, since the call reads this buffer.
        Marshal.FreeHGlobal(pInBuffer)
    End Sub

    Private Sub TvDeviceAbilities_NodeMouseDoubleClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles TvDeviceAbilities.NodeMouseDoubleClick
        Call GetDeviceAbilities()
    End Sub
End Class
