' A camera pan-tilt-zoom panel that sends movement commands out only as events. Pressing a
' direction, zoom, focus or iris button raises PTZControlEvent with ptzStop False, and releasing
' it raises the same command with ptzStop True; the speed comes from the trackbar. Preset rows are
' built by a BackgroundWorker that reads device abilities for LoginID. A floating button panel
' placed over the hovered row raises PTZPresetEvent with a 1-based preset number. The inversion
' labels keep an on/off state in their Tag, which the direction handlers read to swap up/down or
' left/right. SetLang supplies the row name prefix and then rebuilds the rows itself; Init resets
' state and either clears or reloads the rows depending on LoginID.
Option Compare Text
Imports System.ComponentModel
Imports MireRen.ModAppCtl

Public Class CtlPTZ

    Public Enum PTZCmdEnum
        UP
        DOWN
        LEFT
        RIGHT
        AUTO
        ZoomIn
        ZoomOut
        FocusNear
        FocusFar
        IrisOpen
        IrisClose
    End Enum

    Public Enum PresetActionEnum
        SET_PRESET = 0
        CLE_PRESET = 1
        GOTO_PRESET = 2
    End Enum

    Private m_PTZCmd As PTZCmdEnum
    ''' <summary>
    ''' Init resets this to 1, but PTZControl sends TbPTZSpeed.Value rather than this field.
    ''' </summary>
    Private m_PTZSpeed As Integer = 1
    ''' <summary>
    ''' Gates the three preset buttons. It is set when the worker finishes and cleared by Init, so
    ''' presets stay refused until a load completes.
    ''' </summary>
    Private m_SupportPreset As Boolean
    ''' <summary>
    ''' True while the mouse is over a preset row or the floating panel. The timer hides the panel
    ''' only when this is False, so moving from a cell onto the panel keeps it visible.
    ''' </summary>
    Private m_IsShowPresetButton As Boolean
    ''' <summary>
    ''' Prefix for row names, filled by SetLang. Rows built before SetLang runs carry no language
    ''' prefix.
    ''' </summary>
    Private m_StrPreset As String


    Public Event PTZPresetEvent(ByVal presetIndex As Integer, ByVal presetAction As PresetActionEnum)
    Public Event PTZCustomPresetEvent(ByVal presetIndex As Integer)
    Public Event PTZNotSupportEvent(ByVal presetIndex As Integer, ByVal presetAction As PresetActionEnum, ByVal success As Boolean, ByVal errorMsg As String)
    ''' <summary>
    ''' ptzStop is False on mouse down and True on mouse up. The host is expected to start motion on
    ''' the first event and stop it on the second.
    ''' </summary>
    Public Event PTZControlEvent(ByVal ptzCmd As PTZCmdEnum, ByVal ptzStop As Boolean, ByVal ptzSpeed As Integer)

    Public Property LoginID As Integer
    ''' <summary>
    ''' Any value above zero blocks every preset action, built-in or custom, with an informational
    ''' message instead of raising an event.
    ''' </summary>
    Public Property SelectedMonitorDelayTime As Integer

    Public Sub New()

        ' 此调用是设计器所必需的。
        Dim sw As New Stopwatch
        ' Times InitializeComponent for the log. The null-conditional call skips logging when
        ' G_Log has not been created.
        sw.Start()
        InitializeComponent()
        sw.Stop()
        G_Log?.WriteLog(Me.Name + ".InitializeComponent elapsed:" + CStr(sw.ElapsedMilliseconds) + "ms")

        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub

    ''' <summary>
    ''' Parks the preset panel off-screen at Top -100, the same hiding spot used elsewhere. A
    ''' negative LoginID empties the grid; otherwise the rows are rebuilt asynchronously.
    ''' </summary>
    Public Sub Init()
        Me.m_PTZSpeed = 1
        Me.m_SupportPreset = False
        Me.m_IsShowPresetButton = False
        PlPresetButton.Top = -100

        If Me.LoginID < 0 Then
            ClearPresets()
        Else
            InitPresets()
        End If
    End Sub

    ''' <summary>
    ''' WithEvents moves the handlers to each new worker that InitPresets assigns. An earlier worker
    ''' still running then no longer reaches RunWorkerCompleted, so only the latest load fills the
    ''' grid.
    ''' </summary>
    Private WithEvents m_InitPresetBW As BackgroundWorker
    ''' <summary>
    ''' Runs on a pool thread and touches no controls. It returns a two-element array of a success
    ''' flag, which this code always sets True, and the abilities object.
    ''' </summary>
    Private Sub m_InitPresetBW_DoWork(sender As Object, e As DoWorkEventArgs) Handles m_InitPresetBW.DoWork
        Dim devAbil As New ClsDeviceAbilities
        devAbil.Init(Me.LoginID)
        Dim out(1)
        out(0) = True
        out(1) = devAbil
        e.Result = out

    End Sub

    ''' <summary>
    ''' Runs on the UI thread that started the worker, so the grid can be changed here. Rows are
    ''' cleared first so repeated loads do not stack up.
    ''' </summary>
    Private Sub m_InitPresetBW_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles m_InitPresetBW.RunWorkerCompleted
        Dim out As Object() = CType(e.Result, Object())
        Dim devAbil As ClsDeviceAbilities = CType(out(1), ClsDeviceAbilities)
        ' The row count follows the device's maximum. For example, 8 gives rows numbered 1 to 8
        ' and named with the prefix plus "1" through "8".
        Dim maxPreset As Integer = devAbil.PTZAbility.Preset.PresetNumMax

        CDgvPresets.Rows.Clear()
        If CBool(out(0)) AndAlso maxPreset > 0 Then
            Me.m_SupportPreset = True
            ' Serial numbers and names use rowid + 1, so the display is 1-based. This matches the
            ' Tag + 1 value that the click handlers send.
            For i As Integer = 0 To maxPreset - 1
                Dim rowid As Integer = CDgvPresets.Rows.Add
                Dim drow As DataGridViewRow = CDgvPresets.Rows(rowid)

                drow.Cells(colPresetSerialNumber.Name).Value = CStr(rowid + 1)
                drow.Cells(colPresetName.Name).Value = Me.m_StrPreset + CStr(rowid + 1)
                drow.Cells(colPresetSet.Name).Value = "+"
                drow.Cells(colPresetDelete.Name).Value = "-"
            Next
        Else
            Me.m_SupportPreset = False
            ' When the device reports no presets, 255 rows are built in the same format.
            For i As Integer = 0 To 255 - 1
                Dim rowid As Integer = CDgvPresets.Rows.Add
                Dim drow As DataGridViewRow = CDgvPresets.Rows(rowid)

                drow.Cells(colPresetSerialNumber.Name).Value = CStr(rowid + 1)
                drow.Cells(colPresetName.Name).Value = Me.m_StrPreset + CStr(rowid + 1)
                drow.Cells(colPresetSet.Name).Value = "+"
                drow.Cells(colPresetDelete.Name).Value = "-"
            Next
        End If
        Me.m_SupportPreset = True
    End Sub

    Private Sub InitPresets()
        ' A fresh worker each call; the WithEvents field rebinds the DoWork and completion
        ' handlers to it.
        m_InitPresetBW = New BackgroundWorker

        m_InitPresetBW.RunWorkerAsync()
    End Sub

    Private Sub ClearPresets()

        If CDgvPresets.Rows.Count > 0 Then
            CDgvPresets.Rows.Clear()
        End If
    End Sub

    Public Sub InitCustomPresets()
        CtlCustomPresets1.Init()
    End Sub

    ''' <summary>
    ''' Each handler serves both a button and its picture. A non-Nothing Tag on the vertical
    ''' inversion label swaps UP and DOWN.
    ''' </summary>
    Private Sub BtnDown_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles BtnDown.MouseDown, PicPTZBotton.MouseDown
        If LblPTZInvV.Tag Is Nothing Then
            PTZControl(PTZCmdEnum.DOWN)
        Else
            PTZControl(PTZCmdEnum.UP)
        End If
    End Sub
    Private Sub BtnUp_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles BtnUp.MouseDown, PicPTZTop.MouseDown
        If LblPTZInvV.Tag Is Nothing Then
            PTZControl(PTZCmdEnum.UP)
        Else
            PTZControl(PTZCmdEnum.DOWN)
        End If
    End Sub
    ''' <summary>
    ''' The horizontal inversion label's Tag swaps LEFT and RIGHT in the same way.
    ''' </summary>
    Private Sub BtnLeft_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles BtnLeft.MouseDown, PicPTZLeft.MouseDown
        If LblPTZInvH.Tag Is Nothing Then
            PTZControl(PTZCmdEnum.LEFT)
        Else
            PTZControl(PTZCmdEnum.RIGHT)
        End If
    End Sub

    Private Sub BtnRight_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles BtnRight.MouseDown, PicPTZRight.MouseDown
        If LblPTZInvH.Tag Is Nothing Then
            PTZControl(PTZCmdEnum.RIGHT)
        Else
            PTZControl(PTZCmdEnum.LEFT)
        End If
    End Sub

    ''' <summary>
    ''' Mouse up resolves the direction again from the current inversion state and sends it with
    ''' ptzStop True.
    ''' </summary>
    Private Sub BtnDown_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles BtnDown.MouseUp, PicPTZBotton.MouseUp
        If LblPTZInvV.Tag Is Nothing Then
            PTZControl(PTZCmdEnum.DOWN, True)
        Else
            PTZControl(PTZCmdEnum.UP, True)
        End If
    End Sub
    Private Sub BtnUp_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles BtnUp.MouseUp, PicPTZTop.MouseUp
        If LblPTZInvV.Tag Is Nothing Then
            PTZControl(PTZCmdEnum.UP, True)
        Else
            PTZControl(PTZCmdEnum.DOWN, True)
        End If
    End Sub
    Private Sub BtnLeft_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles BtnLeft.MouseUp, PicPTZLeft.MouseUp
        If LblPTZInvH.Tag Is Nothing Then
            PTZControl(PTZCmdEnum.LEFT, True)
        Else
            PTZControl(PTZCmdEnum.RIGHT, True)
        End If
    End Sub
    Private Sub BtnRight_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles BtnRight.MouseUp, PicPTZRight.MouseUp
        If LblPTZInvH.Tag Is Nothing Then
            PTZControl(PTZCmdEnum.RIGHT, True)
        Else
            PTZControl(PTZCmdEnum.LEFT, True)
        End If
    End Sub
    ''' <summary>
    ''' Zoom, focus and iris commands are never inverted; each pair sends start on mouse down and
    ''' stop on mouse up.
    ''' </summary>
    Private Sub BtnZoomIn_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles BtnZoomIn.MouseDown, PicPTZZoonIn.MouseDown
        PTZControl(PTZCmdEnum.ZoomIn)
    End Sub
    Private Sub BtnZoomIn_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles BtnZoomIn.MouseUp, PicPTZZoonIn.MouseUp
        PTZControl(PTZCmdEnum.ZoomIn, True)
    End Sub
    Private Sub BtnZoomOut_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles BtnZoomOut.MouseDown, PicPTZZoonOut.MouseDown
        PTZControl(PTZCmdEnum.ZoomOut)
    End Sub
    Private Sub BtnZoomOut_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles BtnZoomOut.MouseUp, PicPTZZoonOut.MouseUp
        PTZControl(PTZCmdEnum.ZoomOut, True)
    End Sub
    Private Sub BtnFocusIn_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles BtnFocusIn.MouseDown, PicPTZFocusNear.MouseDown
        PTZControl(PTZCmdEnum.FocusNear)
    End Sub
    Private Sub BtnFocusIn_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles BtnFocusIn.MouseUp, PicPTZFocusNear.MouseUp
        PTZControl(PTZCmdEnum.FocusNear, True)
    End Sub
    Private Sub BtnFocusOut_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles BtnFocusOut.MouseDown, PicPTZFocusFar.MouseDown
        PTZControl(PTZCmdEnum.FocusFar)
    End Sub
    Private Sub BtnFocusOut_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles BtnFocusOut.MouseUp, PicPTZFocusFar.MouseUp
        PTZControl(PTZCmdEnum.FocusFar, True)
    End Sub
    Private Sub BtnApertureAdd_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles BtnApertureAdd.MouseDown, PicPTZIrisOpen.MouseDown
        PTZControl(PTZCmdEnum.IrisOpen)
    End Sub
    Private Sub BtnApertureAdd_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles BtnApertureAdd.MouseUp, PicPTZIrisOpen.MouseUp
        PTZControl(PTZCmdEnum.IrisOpen, True)
    End Sub
    Private Sub BtnApertureReduce_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles BtnApertureReduce.MouseDown, PicPTZIrisClose.MouseDown
        PTZControl(PTZCmdEnum.IrisClose)
    End Sub
    Private Sub BtnApertureReduce_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles BtnApertureReduce.MouseUp, PicPTZIrisClose.MouseUp
        PTZControl(PTZCmdEnum.IrisClose, True)
    End Sub

    ''' <summary>
    ''' Reads the speed trackbar at the moment of each call. It returns True in every case, and the
    ''' callers ignore the result.
    ''' </summary>
    Private Function PTZControl(ByVal ptzCmd As PTZCmdEnum, Optional ByVal ptzStop As Boolean = False) As Boolean

        RaiseEvent PTZControlEvent(ptzCmd, ptzStop, TbPTZSpeed.Value)

        Return True
    End Function

    ''' <summary>
    ''' Entering the panel or any of its pictures keeps the panel shown while the pointer moves off
    ''' the grid cell.
    ''' </summary>
    Private Sub PlPresetButton_MouseEnter(sender As Object, e As EventArgs) Handles PicGotoPresetSet.MouseEnter, PicSetPresetSet.MouseEnter, PicClearPresetSet.MouseEnter, PlPresetButton.MouseEnter
        Me.m_IsShowPresetButton = True
    End Sub

    ''' <summary>
    ''' Leaving starts the timer instead of hiding at once. If the pointer reaches another cell or
    ''' part of the panel before the tick, the flag is True again and the panel stays.
    ''' </summary>
    Private Sub PlPresetButton_MouseLeave(sender As Object, e As EventArgs) Handles PicGotoPresetSet.MouseLeave, PicSetPresetSet.MouseLeave, PicClearPresetSet.MouseLeave, PlPresetButton.MouseLeave
        Me.m_IsShowPresetButton = False
        TmrIsShowPresetButton.Enabled = True
    End Sub

    ''' <summary>
    ''' RowIndex is -1 for the header row, so only data rows show the panel. The Tag holds the
    ''' zero-based row; Left puts the panel at the grid's right edge, inside the scroll bar width
    ''' with a 3-pixel margin, and Top follows the cell with a 3-pixel offset.
    ''' </summary>
    Private Sub CDgvPresets_CellMouseEnter(sender As Object, e As DataGridViewCellEventArgs) Handles CDgvPresets.CellMouseEnter
        If e.RowIndex >= 0 Then
            Me.m_IsShowPresetButton = True

            PlPresetButton.Tag = e.RowIndex
            Me.PlPresetButton.Left = Me.CDgvPresets.Width - PlPresetButton.Width - SystemInformation.VerticalScrollBarWidth - 3
            Me.PlPresetButton.Top = Me.CDgvPresets.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, False).Y + 3
            Me.PlPresetButton.BringToFront()
        Else
            Me.m_IsShowPresetButton = False

            ' A Tag of -1 fails the >= 0 check in the click handlers, so clicks on a hidden panel
            ' do nothing.
            PlPresetButton.Tag = -1
            PlPresetButton.Top = -100
        End If

    End Sub

    Private Sub CDgvPresets_CellMouseLeave(sender As Object, e As DataGridViewCellEventArgs) Handles CDgvPresets.CellMouseLeave
        Me.m_IsShowPresetButton = False
        TmrIsShowPresetButton.Enabled = True
    End Sub

    ''' <summary>
    ''' Stops itself once it finds the flag False, so it fires only until the panel is hidden.
    ''' </summary>
    Private Sub TmrIsShowPresetButton_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TmrIsShowPresetButton.Tick
        If Not Me.m_IsShowPresetButton Then
            TmrIsShowPresetButton.Enabled = False

            PlPresetButton.Top = -100
        End If
    End Sub

    ''' <summary>
    ''' The checks run in order: preset support, then monitor delay, then a valid row Tag. Go-to
    ''' raises its event without a confirmation, unlike set and clear; row 4 becomes preset 5.
    ''' </summary>
    Private Sub PicGotoPresetSet_Click(sender As Object, e As EventArgs) Handles PicGotoPresetSet.Click
        If Not Me.m_SupportPreset Then
            Dim msg As String = G_LangWK.GetUnit("msgs").GetUnit("00026").GetText()
            SysMsgBox(msg, MsgBoxStyle.Information, G_MSG_TITLE)
        Else
            If SelectedMonitorDelayTime > 0 Then
                Dim MsgUnit As GSLang.ClsLangUnit = G_LangWK.GetUnit("controls").GetUnit("CtlPTZ")
                Dim msg As String = MsgUnit.GetUnit("msgs").GetUnit("000").GetText()
                SysMsgBox(msg, MsgBoxStyle.Information, G_MSG_TITLE)
            Else
                If IsNumeric(PlPresetButton.Tag) AndAlso CInt(PlPresetButton.Tag) >= 0 Then
                    RaiseEvent PTZPresetEvent(CInt(PlPresetButton.Tag) + 1, PresetActionEnum.GOTO_PRESET)
                End If
            End If

        End If

    End Sub

    Private Sub PicSetPresetSet_Click(sender As Object, e As EventArgs) Handles PicSetPresetSet.Click
        If Not Me.m_SupportPreset Then
            Dim msg As String = G_LangWK.GetUnit("msgs").GetUnit("00026").GetText()
            MsgBox(msg, MsgBoxStyle.Information, G_MSG_TITLE)
        Else
            If SelectedMonitorDelayTime > 0 Then
                Dim MsgUnit As GSLang.ClsLangUnit = G_LangWK.GetUnit("controls").GetUnit("CtlPTZ")
                Dim msg As String = MsgUnit.GetUnit("msgs").GetUnit("000").GetText()
                SysMsgBox(msg, MsgBoxStyle.OkOnly, G_MSG_TITLE)
            Else
                If IsNumeric(PlPresetButton.Tag) AndAlso CInt(PlPresetButton.Tag) >= 0 Then

                    Dim result As MsgBoxResult
                    ' The "#x#" placeholder in the message text is replaced with the 1-based
                    ' preset number before the Yes/No prompt.
                    Dim msg As String = Replace(G_LangWK.GetUnit("msgs").GetUnit("00027").GetText(), "#x#", CStr(CInt(PlPresetButton.Tag) + 1))

                    result = SysMsgBox(msg, MsgBoxStyle.YesNo, G_MSG_TITLE)

                    If (result = MsgBoxResult.Yes) Then
                        RaiseEvent PTZPresetEvent(CInt(PlPresetButton.Tag) + 1, PresetActionEnum.SET_PRESET)
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Follows the same checks as setting a preset, but raises CLE_PRESET after a confirmed Yes.
    ''' </summary>
    Private Sub PicClearPresetSet_Click(sender As Object, e As EventArgs) Handles PicClearPresetSet.Click
        If Not Me.m_SupportPreset Then
            Dim msg As String = G_LangWK.GetUnit("msgs").GetUnit("00026").GetText()
            SysMsgBox(msg, MsgBoxStyle.Information, G_MSG_TITLE)
        Else
            If SelectedMonitorDelayTime > 0 Then
                Dim MsgUnit As GSLang.ClsLangUnit = G_LangWK.GetUnit("controls").GetUnit("CtlPTZ")
                Dim msg As String = MsgUnit.GetUnit("msgs").GetUnit("000").GetText()
                SysMsgBox(msg, MsgBoxStyle.OkOnly, G_MSG_TITLE)
            Else
                If IsNumeric(PlPresetButton.Tag) AndAlso CInt(PlPresetButton.Tag) >= 0 Then
                    Dim result As MsgBoxResult
                    Dim msg As String = Replace(G_LangWK.GetUnit("msgs").GetUnit("00028").GetText(), "#x#", CStr(CInt(PlPresetButton.Tag) + 1))

                    result = SysMsgBox(msg, MsgBoxStyle.YesNo, G_MSG_TITLE)

                    If (result = MsgBoxResult.Yes) Then
                        RaiseEvent PTZPresetEvent(CInt(PlPresetButton.Tag) + 1, PresetActionEnum.CLE_PRESET)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Custom presets skip the support check and pass the stored PresetValue rather than a row
    ''' number.
    ''' </summary>
    Private Sub CtlCustomPresets1_PresetClickEvent(preset As ClsDBPresets.DBPresetInfo) Handles CtlCustomPresets1.PresetClickEvent
        If SelectedMonitorDelayTime > 0 Then
            Dim MsgUnit As GSLang.ClsLangUnit = G_LangWK.GetUnit("controls").GetUnit("CtlPTZ")
            Dim msg As String = MsgUnit.GetUnit("msgs").GetUnit("000").GetText()
            SysMsgBox(msg, MsgBoxStyle.OkOnly, G_MSG_TITLE)
        Else
            RaiseEvent PTZCustomPresetEvent(preset.PresetValue)
        End If
    End Sub

    ''' <summary>
    ''' Loads the row name prefix before rebuilding the rows, and ends by calling InitPresets
    ''' whatever LoginID holds.
    ''' </summary>
    Public Sub SetLang()
        Dim MsgUnit As GSLang.ClsLangUnit = G_LangWK.GetUnit("controls").GetUnit("CtlPTZ")

        Me.m_StrPreset = G_LangWK.GetUnit("commons").GetUnit("preset").GetText()

        Me.TpPTZ.Text = MsgUnit.GetUnit("TabPreset").GetUnit("TpPTZ").GetText()
        Me.TpPreset.Text = MsgUnit.GetUnit("TabPreset").GetUnit("TpPreset").GetText()
        Me.TpPresetPlus.Text = MsgUnit.GetUnit("TabPreset").GetUnit("TpPresetPlus").GetText()

        Me.PicPTZZoonIn.ToolTip = MsgUnit.GetUnit("PicPTZZoonIn").GetText()
        Me.PicPTZZoonOut.ToolTip = MsgUnit.GetUnit("PicPTZZoonOut").GetText()
        Me.PicPTZFocusNear.ToolTip = MsgUnit.GetUnit("PicPTZFocusNear").GetText()
        Me.PicPTZFocusFar.ToolTip = MsgUnit.GetUnit("PicPTZFocusFar").GetText()
        Me.PicPTZIrisOpen.ToolTip = MsgUnit.GetUnit("PicPTZIrisOpen").GetText()
        Me.PicPTZIrisClose.ToolTip = MsgUnit.GetUnit("PicPTZIrisClose").GetText()

        Me.PicGotoPresetSet.ToolTip = MsgUnit.GetUnit("PicGotoPresetSet").GetText()
        Me.PicSetPresetSet.ToolTip = MsgUnit.GetUnit("PicSetPresetSet").GetText()
        Me.PicClearPresetSet.ToolTip = MsgUnit.GetUnit("PicClearPresetSet").GetText()

        Me.TtPTZ.SetToolTip(Me.LblPTZInvH, MsgUnit.GetUnit("LblPTZInvH").GetText())
        Me.TtPTZ.SetToolTip(Me.LblPTZInvV, MsgUnit.GetUnit("LblPTZInvV").GetText())
        Me.TtPTZ.SetToolTip(Me.LblPTZInvHV, MsgUnit.GetUnit("LblPTZInvHV").GetText())

        Me.CtlCustomPresets1.SetLang()

        Me.InitPresets()
    End Sub

    ''' <summary>
    ''' Removes TpBackup if present. It then reparents the arrow pictures onto PicUnderlay, so their
    ''' positions are measured inside it: top and bottom are centered horizontally at the edges,
    ''' left and right are centered vertically, and reset sits in the middle.
    ''' </summary>
    Private Sub CtlPTZ_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.PlPresetButton.Top = -100

        If TabPreset.TabPages.Contains(TpBackup) Then
            TabPreset.TabPages.Remove(TpBackup)
        End If
        PicPTZTop.Parent = PicUnderlay
        PicPTZBotton.Parent = PicUnderlay
        PicPTZLeft.Parent = PicUnderlay
        PicPTZRight.Parent = PicUnderlay
        PicPTZReset.Parent = PicUnderlay
        ' "/" yields a Double that is rounded back to Integer. For example, a width of 101 less 20
        ' gives 40.5, which rounds to 40.
        PicPTZTop.Location = New Point((PicUnderlay.Width - PicPTZTop.Width) / 2, 0)
        PicPTZBotton.Location = New Point((PicUnderlay.Width - PicPTZBotton.Width) / 2, PicUnderlay.Height - PicPTZBotton.Height)
        PicPTZLeft.Location = New Point(0, (PicUnderlay.Height - PicPTZLeft.Height) / 2)
        PicPTZRight.Location = New Point(PicUnderlay.Width - PicPTZRight.Width, (PicUnderlay.Height - PicPTZRight.Height) / 2)
        PicPTZReset.Location = New Point((PicUnderlay.Width - PicPTZReset.Width) / 2, (PicUnderlay.Height - PicPTZReset.Height) / 2)
    End Sub

    ''' <summary>
    ''' Keeps the underlay horizontally centered as the panel resizes.
    ''' </summary>
    Private Sub PlPTZ_Resize(sender As Object, e As EventArgs) Handles PlPTZ.Resize
        PicUnderlay.Left = (PlPTZ.Width - PicUnderlay.Width) / 2
    End Sub

    Private Sub PlLens_SizeChanged(sender As Object, e As EventArgs) Handles PlLens.SizeChanged
        ' Divides the spare width into three equal gaps around two columns. With width 200 and
        ' buttons 40 wide, gap = 40: the left column is at 40, the right column at 120, and 40
        ' remains on the right.
        Dim rleft As Integer = (PlLens.Width - PicPTZZoonIn.Width * 2) / 3
        PicPTZZoonIn.Left = rleft
        PicPTZFocusNear.Left = rleft
        PicPTZIrisOpen.Left = rleft
        PicPTZZoonOut.Left = PicPTZZoonIn.Left + PicPTZZoonIn.Width + rleft
        PicPTZFocusFar.Left = PicPTZFocusNear.Left + PicPTZFocusNear.Width + rleft
        PicPTZIrisClose.Left = PicPTZIrisOpen.Left + PicPTZIrisOpen.Width + rleft
    End Sub

    ''' <summary>
    ''' Hover highlight for all three inversion labels.
    ''' </summary>
    Private Sub LblPTZInvHV_MouseEnter(sender As Object, e As EventArgs) Handles LblPTZInvH.MouseEnter, LblPTZInvHV.MouseEnter, LblPTZInvV.MouseEnter
        Dim lbl As Label = TryCast(sender, Label)
        lbl.BackColor = Color.Gray
    End Sub

    ''' <summary>
    ''' A label that is switched on (Tag set) stays gray after the pointer leaves; only labels that
    ''' are off return to transparent.
    ''' </summary>
    Private Sub LblPTZInvHV_MouseLeave(sender As Object, e As EventArgs) Handles LblPTZInvH.MouseLeave, LblPTZInvHV.MouseLeave, LblPTZInvV.MouseLeave
        Dim lbl As Label = TryCast(sender, Label)
        If lbl.Tag Is Nothing Then
            lbl.BackColor = Color.Transparent
        End If
    End Sub

    ''' <summary>
    ''' Toggles the clicked label's Tag between Nothing and 1. The combined label sets or clears
    ''' both axes together. A single-axis click turns the combined label on only when both axes are
    ''' on; for example, turning H on and then V on makes the combined label gray.
    ''' </summary>
    Private Sub LblPTZInvHV_Click(sender As Object, e As EventArgs) Handles LblPTZInvH.Click, LblPTZInvHV.Click, LblPTZInvV.Click
        Dim lbl As Label = TryCast(sender, Label)
        If lbl.Tag Is Nothing Then
            lbl.Tag = 1
        Else
            lbl.Tag = Nothing
        End If
        If lbl Is LblPTZInvHV Then
            If lbl.Tag Is Nothing Then
                LblPTZInvHV.Tag = Nothing
                LblPTZInvH.Tag = Nothing
                LblPTZInvV.Tag = Nothing
                LblPTZInvH.BackColor = Color.Transparent
                LblPTZInvV.BackColor = Color.Transparent
            Else
                LblPTZInvHV.Tag = 1
                LblPTZInvH.Tag = 1
                LblPTZInvV.Tag = 1
                LblPTZInvH.BackColor = Color.Gray
                LblPTZInvV.BackColor = Color.Gray
            End If
        Else
            If LblPTZInvH.Tag Is Nothing OrElse LblPTZInvV.Tag Is Nothing Then
                LblPTZInvHV.Tag = Nothing
                LblPTZInvHV.BackColor = Color.Transparent
            Else
                LblPTZInvHV.Tag = 1
                LblPTZInvHV.BackColor = Color.Gray
            End If
        End If
    End Sub

End Class
