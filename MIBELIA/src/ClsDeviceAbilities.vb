' Asks a device, through the native SDK imported from ClsHCNet, for two XML capability documents
' about channel 1, one for PTZ and one for video and picture. Each document is passed to its own
' wrapper class. The parameterless constructor leaves both properties Nothing until Init is called
' with a login ID. Each query builds a request document, then marshals it to unmanaged memory and
' reads the reply back as a string.
Imports System.Runtime.InteropServices
Imports MIBELIA.ClsHCNet

Public Class ClsDeviceAbilities

    Private m_VideoPicAbility As ClsDeviceVideoPicAbility
    Public ReadOnly Property VideoPicAbility As ClsDeviceVideoPicAbility
        Get
            Return m_VideoPicAbility
        End Get
    End Property

    Private m_PTZAbility As ClsDevicePTZAbility
    Public ReadOnly Property PTZAbility As ClsDevicePTZAbility
        Get
            Return m_PTZAbility
        End Get
    End Property


    Public Sub New()

    End Sub

    Public Sub New(ByVal loginID As Integer)
        Init(loginID)
    End Sub

    Private Enum DeviceAbilityInfoEnum
        ''' <summary>
        ''' None is the default for requests that have no sub-type.
        ''' </summary>
        None = -1
        PTZAbility = 0
    End Enum
    Private Enum AbilityTypeEnum
        DeviceAbilityInfo = 0
        DeviceVideoPicAbility = 1
    End Enum

    Public Sub Init(ByVal loginID As Integer)
        ' The PTZ query goes through the general device-ability request, with the PTZ sub-type in
        ' the XML body.
        Dim _ReqXml As String = GetRequestXML(AbilityTypeEnum.DeviceAbilityInfo, DeviceAbilityInfoEnum.PTZAbility)
        Dim _AbilitiesXml As String = GetDeviceAbility(loginID, _ReqXml)
        m_PTZAbility = New ClsDevicePTZAbility(_AbilitiesXml)


        _ReqXml = GetRequestXML(AbilityTypeEnum.DeviceVideoPicAbility)
        _AbilitiesXml = GetDeviceAbility(loginID, _ReqXml)
        m_VideoPicAbility = New ClsDeviceVideoPicAbility(_AbilitiesXml)
    End Sub

    Private Function GetDeviceAbility(ByVal loginID As Integer, ByVal reqXml As String) As String
        Try
            'initialise output buffer (3Mb)
            Dim pOutBuf As IntPtr = Marshal.AllocHGlobal(3145728)

            Dim pOutBufLen As Integer = 3145728

            'convert input buf
            Dim pBuf As IntPtr = Marshal.StringToHGlobalAnsi(reqXml)
            Dim pBufLen As Integer = reqXml.Length

            ' The call's return value is not checked. Whatever ends up in the buffer is read as a
            ' null-terminated ANSI string.
            NET_DVR_GetDeviceAbility(loginID, DEVICE_ABILITY_INFO, pBuf, CUInt(pBufLen), pOutBuf, CUInt(pOutBufLen))

            'convert output buf into string
            Dim xml As String = Marshal.PtrToStringAnsi(pOutBuf)

            'free up allocated memory
            Marshal.FreeHGlobal(pBuf)
            Marshal.FreeHGlobal(pOutBuf)

            Return xml
        Catch ex As Exception
            ' Any exception turns into an empty string, which is then passed on to the ability
            ' wrapper.
            Return String.Empty
        End Try
    End Function

    Private Function GetRequestXML(ByVal abilityType As AbilityTypeEnum, Optional ByVal deviceAbilityInfo As DeviceAbilityInfoEnum = DeviceAbilityInfoEnum.None) As String
        ' Chr(34) is a double quote, so each request starts with a standard XML declaration.
        Dim reqXml As String = "<?xml version=" + Chr(34) + "1.0" + Chr(34) + " encoding=" + Chr(34) + "utf-8" + Chr(34) + "?>"

        Select Case abilityType
            Case AbilityTypeEnum.DeviceVideoPicAbility
                reqXml += "<VideoPicAbility version=" + Chr(34) + "2.0" + Chr(34) + ">"
                reqXml += "<channelNO>1</channelNO>"
                reqXml += "</VideoPicAbility>"
            Case AbilityTypeEnum.DeviceAbilityInfo
                ' Only the PTZ sub-type adds a body. With None, the request is just the
                ' declaration.
                Select Case deviceAbilityInfo
                    Case DeviceAbilityInfoEnum.PTZAbility
                        reqXml += "<PTZAbility version= " + Chr(34) + "2.0" + Chr(34) + ">"
                        reqXml += "<channelNO>1</channelNO>"
                        reqXml += "</PTZAbility>"
                End Select
        End Select

        Return reqXml
    End Function


End Class
