''' <summary>
''' Turns a left click on any of five picture buttons into a single SystemMenuClickedEvent carrying
''' the matching enum value, so the host form handles one event. The constructor logs how long
''' designer setup took when a global log exists. SetLang reads captions from the language tree, and
''' resizing keeps the button panel centered at the top.
''' </summary>
Public Class CtlSystemMenus
    Public Enum SystemMenusClickEnum
        MonitorPoints
        ClientConfig
        DeviceConfig
        DeviceSearch
        StoragePlan
    End Enum
    Public Event SystemMenuClickedEvent(menu As SystemMenusClickEnum)
    Public Sub New()
        ' 此调用是设计器所必需的。
        Dim sw As New Stopwatch
        sw.Start()

        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。

        sw.Stop()
        ' The log write is skipped while G_Log is Nothing, so the control can be built before
        ' logging is set up.
        If G_Log IsNot Nothing Then G_Log.WriteLog(Name & ".InitializeComponent elapsed:" & CStr(sw.ElapsedMilliseconds) & "ms")
    End Sub

    Private Sub CtlPicButton1_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles CtlPicButton1.MouseClick, CtlPicButton2.MouseClick, CtlPicButton3.MouseClick, CtlPicButton4.MouseClick, CtlPicButton5.MouseClick
        ' Right and middle clicks are ignored.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim menu As SystemMenusClickEnum
            If sender Is CtlPicButton1 Then
                menu = SystemMenusClickEnum.MonitorPoints
            ElseIf sender Is CtlPicButton2 Then
                menu = SystemMenusClickEnum.ClientConfig
            ElseIf sender Is CtlPicButton3 Then
                menu = SystemMenusClickEnum.DeviceConfig
            ElseIf sender Is CtlPicButton4 Then
                menu = SystemMenusClickEnum.DeviceSearch
            ElseIf sender Is CtlPicButton5 Then
                menu = SystemMenusClickEnum.StoragePlan
            End If
            ' The sender checks cover every handled button, so menu is always assigned here.
            RaiseEvent SystemMenuClickedEvent(menu)
        End If
    End Sub

    Public Sub SetLang()
        Dim wk As GSLang.ClsLangUnit = G_LangWK.GetUnit("controls").GetUnit("ctlsystemmenus")

        CtlPicButton1.Caption = wk.GetUnit("CtlPicButton1").GetText
        CtlPicButton2.Caption = wk.GetUnit("CtlPicButton2").GetText
        ' Only buttons 1, 2 and 5 get translated captions here.
        CtlPicButton5.Caption = wk.GetUnit("CtlPicButton5").GetText
    End Sub

    Private Sub CtlSystemMenus_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        ' Example: control width 800 and panel width 500 give Left = 150.
        PlSystemMenus.Left = CInt((Width - PlSystemMenus.Width) / 2)
        PlSystemMenus.Top = 0
    End Sub
End Class
