Imports NorsaLia

''' <summary>
''' ONVIF client for one device: logs in under a new login id, then reads the device management
''' data and the media configuration (profiles, OSDs) over one shared HTTP client. ip may carry a
''' port ("192.168.1.64:8080"); the device service is http://ip/onvif/device_service.
''' </summary>
Public Class ClsONVIF
    Private Shared ReadOnly s_AuthsLock As New Object
    Private m_Http As ClsHttp
    Private m_LoginID As Integer
    Private m_DeviceManagement As ClsDeviceManagement
    Private m_MediaConf As Global.SysONVIF.MediaConf.ClsMediaConf

    Public ReadOnly Property DeviceManagement As ClsDeviceManagement
        Get
            Return m_DeviceManagement
        End Get
    End Property

    Public ReadOnly Property MediaConf As Global.SysONVIF.MediaConf.ClsMediaConf
        Get
            Return m_MediaConf
        End Get
    End Property

    Public Sub New(ByVal ip As String, ByVal user As String, ByVal pwd As String)
        SyncLock s_AuthsLock
            If G_Auths Is Nothing Then G_Auths = New Dictionary(Of Integer, ClsAuthentication)
        End SyncLock
        SyncLock G_Auths
            m_LoginID = GetNewLoginID()
            G_Auths.Add(m_LoginID, New ClsAuthentication With {.Username = user, .Password = pwd})
        End SyncLock

        Dim deviceAddress As String = "http://" & ip & "/onvif/device_service"
        m_Http = New ClsHttp()
        m_DeviceManagement = New ClsDeviceManagement(m_Http, deviceAddress, m_LoginID)

        ' The media calls go to the media service the device names; without one, to the device service.
        Dim mediaAddress As String = m_DeviceManagement.Services.XAddr(ONVIF_WSDL_MEDIA)
        If String.IsNullOrEmpty(mediaAddress) Then mediaAddress = deviceAddress
        m_MediaConf = New Global.SysONVIF.MediaConf.ClsMediaConf(m_Http, mediaAddress, m_LoginID)
    End Sub
End Class
