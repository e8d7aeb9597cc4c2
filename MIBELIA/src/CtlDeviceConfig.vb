''' <summary>
''' Gathers one device's settings into tabbed child controls and passes loading, applying and
''' language changes on to them. Setting LoginID to a non-negative value loads info, network and
''' date/time from that login and gives the login to the XML control. Setting Device loads the same
''' children from a stored record and shows the network and date/time tabs only when that record has
''' ONVIF data. Apply writes info and network back through the current login, Refresh reloads by
''' reassigning LoginID, and Exit raises CancelEvent for the host.
''' </summary>
Public Class CtlDeviceConfig
    Public Event CancelEvent()
    Private m_LoginID As Integer
    Private m_DeviceID As Integer
    Private m_Device As ClsDBDevices.DBDeviceInfo
    Public Property LoginID() As Integer
        Get
            Return m_LoginID
        End Get
        Set(value As Integer)
            m_LoginID = value
            ' A negative ID is stored but loads nothing, so the children keep showing their
            ' earlier data.
            If m_LoginID < 0 Then
            Else
                CtlDeviceInfo1.LoadDeviceConfig(m_LoginID)
                CtlDeviceNetwork1.LoadDeviceNetwork(m_LoginID)
                CtlDeviceDateTime1.LoadDeviceTime(m_LoginID)
                ' The XML control only receives the ID here and is not asked to load anything.
                Me.CtlDeviceXML1.LoginID = m_LoginID
            End If
        End Set
    End Property
    Public Property DeviceID() As Integer
        Get
            Return m_DeviceID
        End Get
        Set(value As Integer)
            m_DeviceID = value
        End Set
    End Property
    Public Property Device() As ClsDBDevices.DBDeviceInfo
        Get
            Return m_Device
        End Get
        Set(value As ClsDBDevices.DBDeviceInfo)
            m_Device = value
            ' For Nothing or a negative DeviceID, the record is stored but the tabs and children
            ' stay unchanged.
            If m_Device Is Nothing Then
                Exit Property
            End If
            If m_Device.DeviceID < 0 Then
                Exit Property
            End If
            ' The Contains checks let this run on every assignment without duplicating or failing
            ' a removal, and pages added back go to the end of the tab order.
            If m_Device.ONVIF Is Nothing Then
                If TabDeviceConfig.TabPages.Contains(TpDeviceNetwork) Then TabDeviceConfig.TabPages.Remove(TpDeviceNetwork)
                If TabDeviceConfig.TabPages.Contains(TpDeviceDateTime) Then TabDeviceConfig.TabPages.Remove(TpDeviceDateTime)
            Else
                If TabDeviceConfig.TabPages.Contains(TpDeviceNetwork) = False Then TabDeviceConfig.TabPages.Add(TpDeviceNetwork)
                If TabDeviceConfig.TabPages.Contains(TpDeviceDateTime) = False Then TabDeviceConfig.TabPages.Add(TpDeviceDateTime)
            End If
            ' These loads run even when the network and date/time tabs were just removed.
            CtlDeviceInfo1.LoadDeviceInfo(m_Device)
            CtlDeviceNetwork1.LoadDeviceNetwork(m_Device)
            CtlDeviceDateTime1.LoadDeviceTime(m_Device)
        End Set
    End Property
    Public Sub Init()
        CtlDeviceInfo1.Init()
        CtlDeviceNetwork1.Init()
        If TabDeviceConfig.TabPages.Contains(TpDeviceXML) Then TabDeviceConfig.TabPages.Remove(TpDeviceXML)
    End Sub

    Private Sub BtnApply_Click(sender As Object, e As EventArgs) Handles BtnApply.Click
        ' As in LoginID, a negative login ID has loaded nothing, so nothing is applied.
        If m_LoginID < 0 Then Return
        ' Date and time are shown but not applied here.
        CtlDeviceInfo1.ApplyDeviceInfo(m_LoginID)
        CtlDeviceNetwork1.ApplyDeviceNetwork(m_LoginID)
    End Sub
    Private Sub BtnRefresh_Click(sender As Object, e As EventArgs) Handles BtnRefresh.Click
        ' Reassigning runs the LoginID setter again, which rereads everything from the device.
        LoginID = m_LoginID
    End Sub
    Private Sub BtnExit_Click(sender As Object, e As EventArgs) Handles BtnExit.Click
        RaiseEvent CancelEvent()
    End Sub
    Public Sub SetLang()
        Dim l_LangCur As GSLang.ClsLangUnit
        l_LangCur = ModMain.G_LangWK.GetUnit("controls").GetUnit("CtlDeviceConfig")
        TpDeviceInfo.Text = l_LangCur.GetUnit("TpDeviceInfo").GetText
        TpDeviceNetwork.Text = l_LangCur.GetUnit("TpDeviceNetwork").GetText
        TpDeviceDateTime.Text = l_LangCur.GetUnit("TpDeviceDateTime").GetText
        BtnRefresh.Text = l_LangCur.GetUnit("BtnRefresh").GetText
        BtnApply.Text = l_LangCur.GetUnit("BtnApply").GetText
        BtnExit.Text = l_LangCur.GetUnit("BtnExit").GetText
        CtlDeviceInfo1.SetLang()
        CtlDeviceNetwork1.SetLang()
        CtlDeviceDateTime1.SetLang()
    End Sub
End Class
