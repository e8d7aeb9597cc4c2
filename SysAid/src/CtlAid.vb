''' <summary>
''' Holds a set of device panels (light, colour, capture, wiper, shot, PTZ, status, upgrade), passes
''' each of them initialisation, language changes and reload requests, and fills them from one
''' device report on the UI thread. Every command a panel raises comes back out as AidSetUpEvent,
''' stamped with this control's MAC and IP, so a single subscriber can address the right device.
''' Init must run before SetLang, because SetLang reads tab captions through the language worker
''' that Init stores. Upgrade text, progress and completion calls may arrive from other threads and
''' are marshalled to the upgrade panel.
''' </summary>
Public Class CtlAid
    Event AidSetUpEvent(mac As String, ip As String, cmd As Byte, data() As Byte)
    Public Property IP As String
    Public Property MAC As String
    Dim m_LangWK As GSLang.ClsLangWorker

    Public Sub Init(langWK As GSLang.ClsLangWorker)
        ' Kept for SetLang, which reads this control's own tab captions through it.
        m_LangWK = langWK
        CtlLight1.Init(langWK)
        CtlColor1.Init(langWK)
        CtlCapture1.Init(langWK)
        CtlWiper1.Init(langWK)
        CtlShot1.Init(langWK)
        CtlPTZ1.Init(langWK)
        CtlStatus1.Init(langWK)
        CtlUpgarde1.Init(langWK)
    End Sub


    ''' <summary>
    ''' Only the capture, colour, light and wiper panels are asked to reload; the shot, PTZ, status
    ''' and upgrade panels are not.
    ''' </summary>
    Public Sub GetDeviceInfo()
        CtlCapture1.GetDeviceInfo()
        CtlColor1.GetDeviceInfo()
        CtlLight1.GetDeviceInfo()
        CtlWiper1.GetDeviceInfo()
    End Sub

    ''' <summary>
    ''' Each panel is checked for InvokeRequired on its own, and Invoke blocks until done. The
    ''' panels are therefore filled one after another: status, light, colour, capture, wiper.
    ''' ExtendInfo is loaded into both the light panel and the capture panel.
    ''' </summary>
    Public Sub LoadStatus(aidInfo As ClsAid.ClsAidInfo)

        Try
            If CtlStatus1.InvokeRequired Then
                CtlStatus1.Invoke(New CtlStatus.LoadStatusDelegate(AddressOf CtlStatus1.LoadStatus), aidInfo)
            Else
                CtlStatus1.LoadStatus(aidInfo)
            End If

            '加载普通灯信息
            If CtlLight1.InvokeRequired Then
                CtlLight1.Invoke(New CtlLight.LoadLightInfoDelegate(AddressOf CtlLight1.LoadLightInfo), aidInfo.LightInfo)
                CtlLight1.Invoke(New CtlLight.LoadExtendInfoDelegate(AddressOf CtlLight1.LoadExtendInfo), aidInfo.ExtendInfo)
            Else
                CtlLight1.LoadLightInfo(aidInfo.LightInfo)
                CtlLight1.LoadExtendInfo(aidInfo.ExtendInfo)
            End If


            '加载幻彩灯信息
            If CtlColor1.InvokeRequired Then
                CtlColor1.Invoke(New CtlColor.LoadColorInfoDelegate(AddressOf CtlColor1.LoadColorInfo), aidInfo.ColorInfo)
            Else
                CtlColor1.LoadColorInfo(aidInfo.ColorInfo)
            End If

            '加载同步抓图信息，扩展信息
            If CtlCapture1.InvokeRequired Then
                CtlCapture1.Invoke(New CtlCapture.LoadCaptureInfoDelegate(AddressOf CtlCapture1.LoadCaptureInfo), aidInfo.CaptureInfo)
                CtlCapture1.Invoke(New CtlLight.LoadExtendInfoDelegate(AddressOf CtlCapture1.LoadExtendInfo), aidInfo.ExtendInfo)
            Else
                CtlCapture1.LoadCaptureInfo(aidInfo.CaptureInfo)
                CtlCapture1.LoadExtendInfo(aidInfo.ExtendInfo)
            End If


            '加载雨刷信息
            If CtlWiper1.InvokeRequired Then
                CtlWiper1.Invoke(New CtlWiper.LoadWiperInfoDelegate(AddressOf CtlWiper1.LoadWiperInfo), aidInfo.WiperInfo)
            Else
                CtlWiper1.LoadWiperInfo(aidInfo.WiperInfo)
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    '普通灯设置
    Private Sub CtlLight1_LightSetUpEvent(cmd As Byte, data() As Byte) Handles CtlLight1.LightSetUpEvent, CtlColor1.ColorSetUpEvent, CtlCapture1.CaptureSetUpEvent, CtlWiper1.WiperSetUpEvent, CtlShot1.ShotSetUpEvent, CtlPTZ1.PTZSetUpEvent, CtlUpgarde1.UpgradeDataEvent
        ' This one handler serves the setting events of seven panels, which all pass (cmd, data).
        ' The status panel is handled separately below, because its events carry no command.
        RaiseEvent AidSetUpEvent(MAC, IP, cmd, data)
    End Sub


    '恢复默认设置
    Private Sub CtlStatus1_AidRecoverDefaultEvent() Handles CtlStatus1.AidRecoverDefaultEvent
        ' A restore-defaults command carries no payload. Afterwards the capture, colour, light and
        ' wiper panels start their reload timers, as their Set buttons do, so they show the
        ' restored values rather than a report from before the restore.
        RaiseEvent AidSetUpEvent(MAC, IP, ClsAid.NET_CMD_RECOVER_DEFAULT, Nothing)

        CtlCapture1.TmrCapture.Start()
        CtlColor1.TmrColor.Start()
        CtlLight1.TmrLight.Start()
        CtlWiper1.TmrWiper.Start()
    End Sub

    '保存设置
    Private Sub CtlStatus1_AidSaveParameterEvent() Handles CtlStatus1.AidSaveParameterEvent
        ' Saving sends NET_CMD_SET_SYSTEM with no payload. Unlike a restore, it starts no reload
        ' timers, since the values on screen stay the same.
        RaiseEvent AidSetUpEvent(MAC, IP, ClsAid.NET_CMD_SET_SYSTEM, Nothing)
    End Sub

    '升级完成
    Public Sub UpgradeCompleted()
        If Me.CtlUpgarde1.InvokeRequired Then
            ' Calls this same method again through the UI thread. There InvokeRequired is false,
            ' so the Else branch reaches the panel.
            Me.CtlUpgarde1.Invoke(New CtlUpgarde.UpgradeCompletedDelegate(AddressOf UpgradeCompleted))
        Else
            Me.CtlUpgarde1.UpgradeCompleted()
        End If
    End Sub

    '设置升级状态
    Public Sub SetUpgradeText(msg As String)
        If CtlUpgarde1.InvokeRequired Then
            ' Same pattern as UpgradeCompleted: it re-enters itself on the UI thread and passes
            ' msg through.
            CtlUpgarde1.Invoke(New CtlUpgarde.SetUpgradeTextDelegate(AddressOf SetUpgradeText), msg)
        Else
            CtlUpgarde1.SetUpgradeText(msg)
        End If
    End Sub

    '设置升级进度
    Public Sub SetUpgradeProgress(mac As String, ip As String, total As Integer, progress As Integer, msg As String)
        If CtlUpgarde1.InvokeRequired Then
            ' The check is made on the upgrade panel, but the call goes through this control's
            ' handle. The panel method then runs on the UI thread with all five arguments.
            Me.Invoke(New CtlUpgarde.SetUpgradeProgressDelegate(AddressOf CtlUpgarde1.SetUpgradeProgress), mac, ip, total, progress, msg)
        Else
            CtlUpgarde1.SetUpgradeProgress(mac, ip, total, progress, msg)
        End If
    End Sub


    Public Sub SetLang()
        ' Child panels update their own text first; the tab captions that belong to this control
        ' follow.
        CtlLight1.SetLang()
        CtlColor1.SetLang()
        CtlCapture1.SetLang()
        CtlWiper1.SetLang()
        CtlShot1.SetLang()
        CtlPTZ1.SetLang()
        CtlUpgarde1.SetLang()
        CtlStatus1.SetLang()

        ' Each caption comes from the path sysaid/CtlAid/TabAid, with the tab page's own name as
        ' the last unit.
        TpLight.Text = m_LangWK.GetUnit("sysaid").GetUnit("CtlAid").GetUnit("TabAid").GetUnit("TpLight").GetText()
        TpColor.Text = m_LangWK.GetUnit("sysaid").GetUnit("CtlAid").GetUnit("TabAid").GetUnit("TpColor").GetText()
        TpCapture.Text = m_LangWK.GetUnit("sysaid").GetUnit("CtlAid").GetUnit("TabAid").GetUnit("TpCapture").GetText()
        TpWiper.Text = m_LangWK.GetUnit("sysaid").GetUnit("CtlAid").GetUnit("TabAid").GetUnit("TpWiper").GetText()
        TpShot.Text = m_LangWK.GetUnit("sysaid").GetUnit("CtlAid").GetUnit("TabAid").GetUnit("TpShot").GetText()
        TpPTZ.Text = m_LangWK.GetUnit("sysaid").GetUnit("CtlAid").GetUnit("TabAid").GetUnit("TpPTZ").GetText()
        TpUpgrade.Text = m_LangWK.GetUnit("sysaid").GetUnit("CtlAid").GetUnit("TabAid").GetUnit("TpUpgrade").GetText()
    End Sub
End Class
