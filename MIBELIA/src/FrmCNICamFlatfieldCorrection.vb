''' <summary>
''' A form that wraps the CtlICamFlatfieldCorrection1 control and forwards DeviceInfo and Init
''' straight to it. SetLang sets the window caption from the Forms/FrmCNICamFlatfieldCorrection
''' language unit, then the control localizes itself.
''' </summary>
Public Class FrmCNICamFlatfieldCorrection

    Public Property DeviceInfo As ClsDBDevices.DBDeviceInfo
        Get
            Return CtlCNICamFlatfieldCorrection1.DeviceInfo
        End Get
        Set(ByVal value As ClsDBDevices.DBDeviceInfo)
            CtlCNICamFlatfieldCorrection1.DeviceInfo = value
        End Set
    End Property
    Public Sub Init()
        CtlCNICamFlatfieldCorrection1.Init()
    End Sub

    Public Sub SetLang()
        Dim Lng As GSLang.ClsLangUnit
        Lng = G_LangWK.GetUnit("Forms").GetUnit("FrmCNICamFlatfieldCorrection")
        Me.Text = Lng.GetText()
        CtlCNICamFlatfieldCorrection1.SetLang()
    End Sub

End Class
