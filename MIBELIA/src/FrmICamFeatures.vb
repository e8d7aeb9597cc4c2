''' <summary>
''' Hosts the CtlICamFeatures1 control and passes device info, the connection flag, busy state,
''' trigger values, init, upgrade, aid-status and software-trigger calls straight through to it, so
''' callers drive the control only through this form. AidSetUpEvent and TestEvent from the control
''' are raised again with the same arguments, so owners can subscribe to the form instead. Every
''' close attempt is cancelled and the form is only hidden, so the instance and its control state
''' stay alive until SetVisibleTrue shows it again. GetAllAttriValue calls GetAllFeatureValue with
''' False, and SetLang sets the caption from the Forms/FrmICamFeatures language unit before the
''' control localizes itself.
''' </summary>
Public Class FrmICamFeatures
    Public Event AidSetUpEvent(mac As String, ip As String, cmd As Byte, data As Byte())
    Public Event TestEvent(deviceInfo As ClsDBDevices.DBDeviceInfo)

    Public Property DeviceInfo As ClsDBDevices.DBDeviceInfo
        Get
            Return CtlICamFeatures1.DeviceInfo
        End Get
        Set(ByVal value As ClsDBDevices.DBDeviceInfo)
            CtlICamFeatures1.DeviceInfo = value
        End Set
    End Property

    Public Property IsConnected As Boolean
        Get
            Return CtlICamFeatures1.IsConnected
        End Get
        Set(ByVal value As Boolean)
            CtlICamFeatures1.IsConnected = value
        End Set
    End Property

    Public ReadOnly Property IsBusy As Boolean
        Get
            Return CtlICamFeatures1.IsBusy
        End Get
    End Property

    Public ReadOnly Property TriggerMode As Integer
        Get
            Return CtlICamFeatures1.TriggerMode
        End Get
    End Property

    Public ReadOnly Property TriggerSource As Integer
        Get
            Return CtlICamFeatures1.TriggerSource
        End Get
    End Property

    Public Sub Init()
        CtlICamFeatures1.Init()
    End Sub

    Public Sub InitTrees()
        CtlICamFeatures1.InitTrees()
    End Sub

    Public Sub InitDeviceInfo()
        CtlICamFeatures1.InitDeviceInfo()
    End Sub

    Public Sub SetUpgradeProgress(mac As String, ip As String, total As Integer, progress As Integer, msg As String)
        CtlICamFeatures1.SetUpgradeProgress(mac, ip, total, progress, msg)
    End Sub


    Public Sub UpgradeCompleted(mac As String, ip As String)
        CtlICamFeatures1.UpgradeCompleted(mac, ip)
    End Sub

    Public Sub LoadAidStatus(aidInfo As SysAid.ClsAid.ClsAidInfo)
        CtlICamFeatures1.LoadAidStatus(aidInfo)
    End Sub

    Public Sub UpdateAidsStatus()
        CtlICamFeatures1.UpdateAidsStatus()
    End Sub

    Public Sub GetAllAttriValue()
        CtlICamFeatures1.GetAllFeatureValue(False)
    End Sub

    Public Sub SetLang()
        Dim Lng As GSLang.ClsLangUnit
        Lng = G_LangWK.GetUnit("Forms").GetUnit("FrmICamFeatures")
        Text = Lng.GetText()

        CtlICamFeatures1.SetLang()
    End Sub

    Private Sub CtlICamFeatures1_AidSetUpEvent(mac As String, ip As String, cmd As Byte, data() As Byte) Handles CtlICamFeatures1.AidSetUpEvent
        RaiseEvent AidSetUpEvent(mac, ip, cmd, data)
    End Sub

    Private Sub FrmICamFeatures_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        e.Cancel = True
        Visible = False
    End Sub

    Public Sub TriggerSoftware()
        CtlICamFeatures1.TriggerSoftware()
    End Sub

    Public Sub SetVisibleTrue()
        Visible = True
    End Sub

    Private Sub CtlICamFeatures1_TestEvent(deviceInfo As ClsDBDevices.DBDeviceInfo) Handles CtlICamFeatures1.TestEvent
        RaiseEvent TestEvent(deviceInfo)
    End Sub
End Class
