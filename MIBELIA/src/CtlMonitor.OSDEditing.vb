' Lets the user drag the monitor's on-screen-display text boxes into place and then writes the new
' layout back to the camera. Each box is a CtlCheckBox whose Tag holds either an ONVIF or a CGI
' OSD structure. Pixel positions are converted to and from the ONVIF range -1..1 (Y pointing up)
' or the CGI 704x576 grid, and the same conversions are repeated when boxes are shown, resized or
' saved. The date and time boxes share one ONVIF structure and are kept side by side, with time to
' the right of date. BtnOSDInfoOK_Click copies the positions into the Tags, m_SetOSDBW pushes them
' to the device and to G_OSDs in the background, and its completion reloads the OSD information.
Option Compare Text

Partial Public Class CtlMonitor
    Inherits System.Windows.Forms.UserControl

    '----------------------------------------------------------------------------------------------------------------------
    '定义事件
    '----------------------------------------------------------------------------------------------------------------------

    '----------------------------------------------------------------------------------------------------------------------

    Private Const CGI_MAX_WIDTH As Integer = 704
    ''' <summary>
    ''' CGI OSD positions are stored in this fixed 704x576 coordinate space and scaled to the
    ''' control's current size when shown, resized or saved.
    ''' </summary>
    Private Const CGI_MAX_HEIGHT As Integer = 576

    '图像时间信息

    '--------------------------------------------------------------------------------------
    Private Sub CChkOSD_CaptionRMouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Moves the box only while a drag is active. m_IsDragging and m_StartPoint are shared with
        ' the panel handlers below, so whichever MouseDown ran last sets the flag for both.
        If m_IsDragging Then
            Dim pCtl As MireRen.CtlCheckBox = TryCast(sender, MireRen.CtlCheckBox)

            ' e.X is relative to the box itself, and the box moves with the mouse, so m_StartPoint
            ' keeps acting as the grab offset. If the box is grabbed at X 10 and the mouse reaches
            ' 15, the box moves 5 right and the grab point is back at 10.
            Dim deltaX As Integer = e.X - m_StartPoint.X
            Dim deltaY As Integer = e.Y - m_StartPoint.Y

            Dim newPosX As Integer = pCtl.Left
            Dim newPosY As Integer = pCtl.Top

            newPosX += deltaX
            newPosY += deltaY

            ' The box may slide left by up to CaptionLWidth, and right until its caption starts at
            ' the right edge. With CaptionLWidth 20 and Width 800, Left stays within -20..780. The
            ' saved X then stays within -1..1.
            If newPosX < pCtl.CaptionLWidth * -1 Then
                newPosX = pCtl.CaptionLWidth * -1
            ElseIf newPosX > Me.Width - pCtl.CaptionLWidth Then
                newPosX = Me.Width - pCtl.CaptionLWidth
            End If

            ' Vertically the whole box is kept inside the control, unlike the horizontal limits.
            If newPosY < 0 Then
                newPosY = 0
            ElseIf newPosY + pCtl.Height > Me.Height Then
                newPosY = Me.Height - pCtl.Height
            End If

            pCtl.Left = newPosX
            pCtl.Top = newPosY

            ' Keeps the edge labels drawn above the box being dragged.
            LblLeft.BringToFront()
            LblRight.BringToFront()
            LblTop.BringToFront()
            LblBottom.BringToFront()

            ' Dragging either half of the date/time pair moves the other half, so the time box
            ' always starts exactly where the date box ends.
            If sender Is m_CChkOSDDate Then
                m_CChkOSDTime.Left = m_CChkOSDDate.Left + m_CChkOSDDate.Width
                m_CChkOSDTime.Top = m_CChkOSDDate.Top
            ElseIf sender Is m_CChkOSDTime Then
                m_CChkOSDDate.Left = m_CChkOSDTime.Left - m_CChkOSDDate.Width
                m_CChkOSDDate.Top = m_CChkOSDTime.Top
            End If
        End If

        ' Runs on every move, not only while dragging, so hovering over a box also shows the move
        ' cursor.
        Cursor.Current = Cursors.SizeAll
    End Sub
    Private Sub CChkOSD_CaptionRMouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Clearing the shared flag also ends any drag begun on the button panel.
        m_IsDragging = False
    End Sub
    Private Sub CChkOSD_CaptionRMouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub CChkOSD_CaptionRMouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Restores the cursor that the MouseMove handler set.
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub PlOSDInfoButton_MouseDown(sender As Object, e As MouseEventArgs) Handles PlOSDInfoButton.MouseDown
        ' Records where the panel was grabbed; the MouseMove handler below measures its deltas
        ' from this point.
        m_IsDragging = True
        m_StartPoint = e.Location
    End Sub
    Private Sub PlOSDInfoButton_MouseMove(sender As Object, e As MouseEventArgs) Handles PlOSDInfoButton.MouseMove
        If m_IsDragging Then
            Dim deltaX As Integer = e.X - m_StartPoint.X
            Dim deltaY As Integer = e.Y - m_StartPoint.Y

            ' Uses the same grab-offset delta as the box drag, but applies it directly to the
            ' panel before clamping.
            PlOSDInfoButton.Left += deltaX
            PlOSDInfoButton.Top += deltaY

            ' A negative position snaps the panel just inside the edge label rather than to 0.
            ' With LblLeft.Width 5, a Left of -3 becomes 5.
            If PlOSDInfoButton.Left < 0 Then
                PlOSDInfoButton.Left = LblLeft.Width
            End If
            If PlOSDInfoButton.Top < 0 Then
                PlOSDInfoButton.Top = LblTop.Height
            End If

            ' Past the right or bottom edge, the panel is pulled back so it sits inside the right
            ' or bottom edge label.
            If PlOSDInfoButton.Left + PlOSDInfoButton.Width > Me.Width Then
                PlOSDInfoButton.Left = Me.Width - PlOSDInfoButton.Width - LblRight.Width
            End If
            If PlOSDInfoButton.Top + PlOSDInfoButton.Height > Me.Height Then
                PlOSDInfoButton.Top = Me.Height - PlOSDInfoButton.Height - LblBottom.Height
            End If
        End If

        Cursor.Current = Cursors.SizeAll
    End Sub
    Private Sub PlOSDInfoButton_MouseUp(sender As Object, e As MouseEventArgs) Handles PlOSDInfoButton.MouseUp
        m_IsDragging = False
    End Sub
    Private Sub PlOSDInfoButton_MouseEnter(sender As Object, e As EventArgs) Handles PlOSDInfoButton.MouseEnter
    End Sub
    Private Sub PlOSDInfoButton_MouseLeave(sender As Object, e As EventArgs) Handles PlOSDInfoButton.MouseLeave
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Places a box from its Tag when it becomes visible, using the same pixel mappings as the
    ''' Resize handler. Untagged boxes keep their current location.
    ''' </summary>
    Private Sub CChkOSD_VisibleChanged(sender As Object, e As EventArgs)
        Dim pCtl As MireRen.CtlCheckBox = TryCast(sender, MireRen.CtlCheckBox)
        If pCtl.Visible AndAlso pCtl.Tag IsNot Nothing Then
            If pCtl.Tag.GetType Is GetType(SysONVIF.MediaConf.ClsOSD.OSDStructure) Then
                Dim pOSD As SysONVIF.MediaConf.ClsOSD.OSDStructure = pCtl.Tag
                ' Only the date box positions the pair. The time box branch does nothing, because
                ' the date branch has already placed it.
                If pCtl Is m_CChkOSDDate Then
                    ' When the shared structure is a time-only OSD, its position belongs to the
                    ' time box. The time box is placed first and the date box is set to its left;
                    ' otherwise the date box is placed and the time box follows it.
                    If UCase(pOSD.TextString.Type) = UCase("Time") Then
                        ' ONVIF positions run -1..1 with Y pointing up. Width 800, X=-0.5 gives
                        ' Left = 200 (the time box has no left grip). Y=0.5 with Height 600 gives
                        ' Top 150.
                        m_CChkOSDTime.Left = CInt((1 + pOSD.Position.Pos.X) / 2 * Me.Width) - m_CChkOSDTime.CaptionLWidth
                        m_CChkOSDTime.Top = (1 - pOSD.Position.Pos.Y) / 2 * Me.Height

                        m_CChkOSDDate.Left = m_CChkOSDTime.Left - m_CChkOSDDate.Width
                        m_CChkOSDDate.Top = m_CChkOSDTime.Top
                    Else
                        m_CChkOSDDate.Left = CInt((1 + pOSD.Position.Pos.X) / 2 * Me.Width) - pCtl.CaptionLWidth
                        m_CChkOSDDate.Top = (1 - pOSD.Position.Pos.Y) / 2 * Me.Height

                        m_CChkOSDTime.Left = m_CChkOSDDate.Left + m_CChkOSDDate.Width
                        m_CChkOSDTime.Top = m_CChkOSDDate.Top
                    End If
                ElseIf pCtl Is m_CChkOSDTime Then
                Else
                    pCtl.Left = CInt((1 + pOSD.Position.Pos.X) / 2 * Me.Width) - pCtl.CaptionLWidth
                    pCtl.Top = (1 - pOSD.Position.Pos.Y) / 2 * Me.Height
                End If 'Date OSD
            ElseIf pCtl.Tag.GetType Is GetType(SysCGI.Param.ClsOSD.OSDStructure) Then
                Dim pOSD As SysCGI.Param.ClsOSD.OSDStructure = pCtl.Tag
                ' For CGI structures the date and time boxes are not positioned here.
                If pCtl Is m_CChkOSDDate Then
                ElseIf pCtl Is m_CChkOSDTime Then
                Else
                    ' Pos.X 352 on a width of 800 gives 400 - CaptionLWidth.
                    pCtl.Left = CInt((pOSD.Pos.X / CGI_MAX_WIDTH) * Me.Width) - pCtl.CaptionLWidth
                    pCtl.Top = (pOSD.Pos.Y / CGI_MAX_HEIGHT) * Me.Height
                End If 'Date OSD
            End If
        End If
    End Sub
    '--------------------------------------------------------------------------------------

    Private Sub BtnOSDInfoOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOSDInfoOK.Click
        ' pos counts only untagged boxes and supplies the numeric suffix of their new tokens.
        Dim pos As Integer = 0
        Dim pOSD As SysONVIF.MediaConf.ClsOSD.OSDStructure = New SysONVIF.MediaConf.ClsOSD.OSDStructure
        Dim pCGIOSD As SysCGI.Param.ClsOSD.OSDStructure = New SysCGI.Param.ClsOSD.OSDStructure

        ' Hides all editing boxes and the button panel before saving. When playback is active,
        ' this raises MonitorOSDEditingCompleted.
        Call SetOSDControl(False)

        TsmiOSDInfo.Enabled = False
        PlOSDInfo.Enabled = False

        If m_CChkOSD IsNot Nothing Then
            ' Each box ends this loop with an up-to-date structure in its Tag; m_SetOSDBW_DoWork
            ' later reads those Tags.
            For Each pCtl As MireRen.CtlCheckBox In m_CChkOSD
                If pCtl.Tag Is Nothing Then
                    pOSD = New SysONVIF.MediaConf.ClsOSD.OSDStructure
                    ' Only controls without a Tag consume an index, so new tokens run _000, _001,
                    ' ... in array order (pos 7 gives "DORTELINOsd_007").
                    pOSD.Token = "DORTELINOsd_" & CStr(pos).PadLeft(3, "0")
                    ' A box without a Tag becomes a new custom-positioned plain-text ONVIF OSD
                    ' with the fixed font size and color set below.
                    pOSD.Type = "Text"
                    pOSD.Position.Type = "Custom"
                    pOSD.TextString.Type = "Plain"
                    '暂时都是这个默认值，后续会有改动
                    pOSD.TextString.FontSize = 32
                    pOSD.TextString.FontColor.X = 16
                    pOSD.TextString.FontColor.Y = 128
                    pOSD.TextString.FontColor.Z = 128
                    pos = pos + 1
                Else
                    ' m_OSDMode 0 selects ONVIF structures and 1 selects CGI. Only the structure
                    ' type matching the mode is taken from the Tag.
                    If m_OSDMode = 0 Then
                        pOSD = pCtl.Tag
                    ElseIf m_OSDMode = 1 Then
                        pCGIOSD = pCtl.Tag
                    End If
                End If

                If m_OSDMode = 0 Then
                    ' This reverses the mapping used when showing a box. Left 190, CaptionLWidth
                    ' 10 and Width 800 give 200/800*2-1 = -0.5; Top 150 with Height 600 gives
                    ' 1-0.5 = 0.5.
                    pOSD.Position.Pos.X = (pCtl.Left + pCtl.CaptionLWidth) / Me.Width * 2 - 1
                    pOSD.Position.Pos.Y = 1 - pCtl.Top / Me.Height * 2

                    ' The result is limited to -1..1, so a box left at an edge after a resize
                    ' still saves a valid ONVIF position.
                    If pOSD.Position.Pos.X > 1 Then
                        pOSD.Position.Pos.X = 1
                    ElseIf pOSD.Position.Pos.X < -1 Then
                        pOSD.Position.Pos.X = -1
                    End If

                    If pOSD.Position.Pos.Y > 1 Then
                        pOSD.Position.Pos.Y = 1
                    ElseIf pOSD.Position.Pos.Y < -1 Then
                        pOSD.Position.Pos.Y = -1
                    End If

                    pOSD.TextString.PlainText = pCtl.Text
                    '因为OSD.Tag是Object类型，如果不重新赋值，修改无效
                    pCtl.Tag = pOSD
                ElseIf m_OSDMode = 1 Then
                    ' CGI positions use the 704x576 space. Left 390, CaptionLWidth 10 on a width
                    ' of 800 gives 352, the inverse of the mapping used when showing.
                    pCGIOSD.Pos.X = ((pCtl.Left + pCtl.CaptionLWidth) / Me.Width) * CGI_MAX_WIDTH
                    pCGIOSD.Pos.Y = (pCtl.Top / Me.Height) * CGI_MAX_HEIGHT

                    ' The upper limits subtract the box's pixel size from the CGI grid size. A box
                    ' 100 pixels wide limits X to 604.
                    If pCGIOSD.Pos.X > CGI_MAX_WIDTH - pCtl.Width Then
                        pCGIOSD.Pos.X = CGI_MAX_WIDTH - pCtl.Width
                    ElseIf pCGIOSD.Pos.X < 0 Then
                        pCGIOSD.Pos.X = 0
                    End If

                    If pCGIOSD.Pos.Y > CGI_MAX_HEIGHT - pCtl.Height Then
                        pCGIOSD.Pos.Y = CGI_MAX_HEIGHT - pCtl.Height
                    ElseIf pCGIOSD.Pos.Y < 0 Then
                        pCGIOSD.Pos.Y = 0
                    End If

                    pCGIOSD.Cont = pCtl.Text

                    '因为OSD.Tag是Object类型，如果不重新赋值，修改无效
                    pCtl.Tag = pCGIOSD
                End If 'EOF Get OSD Structure
            Next
        End If

        '--------------------------------------------------------------------------------------'
        If m_OSDMode = 0 Then
            'OSDCanvas控件需要特殊处理
            If m_CChkOSDDate IsNot Nothing Then
                '默认日期OSD是隐藏的
                If m_CChkOSDDate.Tag Is Nothing Then
                    ' If the date box has no Tag yet, the shared date/time OSD is created with its
                    ' own fixed token. Its text type is chosen below from the two check boxes.
                    pOSD = New SysONVIF.MediaConf.ClsOSD.OSDStructure
                    pOSD.Token = "DORTELINOsd_DateAndTime"
                    pOSD.Type = "Text"
                    pOSD.Position.Type = "Custom"
                    '暂时都是这个默认值，后续会有改动
                    pOSD.TextString.FontSize = 32
                    pOSD.TextString.FontColor.X = 16
                    pOSD.TextString.FontColor.Y = 128
                    pOSD.TextString.FontColor.Z = 128
                Else
                    pOSD = m_CChkOSDDate.Tag
                End If

                pOSD.Position.Pos.X = (m_CChkOSDDate.Left + m_CChkOSDDate.CaptionLWidth) / Me.Width * 2 - 1
                pOSD.Position.Pos.Y = 1 - m_CChkOSDDate.Top / Me.Height * 2

                ' Both checked gives DateAndTime and date only gives Date. Time only gives Time
                ' and re-anchors the position to the time box, which matches how the show and
                ' resize handlers place a Time OSD. With neither checked, the type is left
                ' unchanged.
                If m_CChkOSDDate.Checked AndAlso m_CChkOSDTime.Checked Then
                    pOSD.TextString.Type = "DateAndTime"
                ElseIf m_CChkOSDDate.Checked Then
                    pOSD.TextString.Type = "Date"
                ElseIf m_CChkOSDTime.Checked Then
                    pOSD.TextString.Type = "Time"
                    pOSD.Position.Pos.X = (m_CChkOSDTime.Left + m_CChkOSDTime.CaptionLWidth) / Me.Width * 2 - 1
                    pOSD.Position.Pos.Y = 1 - m_CChkOSDTime.Top / Me.Height * 2
                End If

                If pOSD.Position.Pos.X > 1 Then
                    pOSD.Position.Pos.X = 1
                ElseIf pOSD.Position.Pos.X < -1 Then
                    pOSD.Position.Pos.X = -1
                End If

                If pOSD.Position.Pos.Y > 1 Then
                    pOSD.Position.Pos.Y = 1
                ElseIf pOSD.Position.Pos.Y < -1 Then
                    pOSD.Position.Pos.Y = -1
                End If

                ' Both format strings are stored whatever the chosen type, taken from the captions
                ' of the two boxes.
                pOSD.TextString.DateFormat = m_CChkOSDDate.Text
                pOSD.TextString.TimeFormat = m_CChkOSDTime.Text

                '因为OSD.Tag是Object类型，如果不重新赋值，修改无效
                m_CChkOSDDate.Tag = pOSD
                ' Both boxes get the same structure, so the show and resize handlers can read it
                ' from the date box.
                m_CChkOSDTime.Tag = pOSD
            End If
        End If
        '--------------------------------------------------------------------------------------'

        '保存OSD信息
        If m_SetOSDBW Is Nothing Then m_SetOSDBW = New System.ComponentModel.BackgroundWorker
        ' RunWorkerAsync throws if the worker is still running, so this waits for any earlier save
        ' to finish. DoEvents keeps the UI responsive while it waits.
        Do While m_SetOSDBW.IsBusy
            Application.DoEvents()
        Loop
        m_SetOSDBW.RunWorkerAsync()
    End Sub
    Private Sub BtnOSDInfoCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOSDInfoCancel.Click
        ' Cancel only hides the editors; the Tags keep whatever the last OK wrote.
        Call SetOSDControl(False)
    End Sub

    ''' <summary>
    ''' Shows or hides every OSD editing box and the button panel together. The monitor events are
    ''' raised only while a play handle is open (m_PlayHandle &gt;= 0).
    ''' </summary>
    Private Sub SetOSDControl(ByVal visible As Boolean)
        If m_CChkOSD IsNot Nothing Then
            For Each pCtl As MireRen.CtlCheckBox In m_CChkOSD
                pCtl.Visible = visible
            Next
        End If

        If m_CChkOSDDate IsNot Nothing Then
            m_CChkOSDDate.Visible = visible
        End If
        If m_CChkOSDTime IsNot Nothing Then
            m_CChkOSDTime.Visible = visible
        End If
        PlOSDInfoButton.Visible = visible


        If visible Then
            ' During editing, the normal buttons and the context menu are removed so they cannot
            ' act on the monitor. Hiding the editors restores the context menu but does not
            ' re-show these two controls here.
            PlButton.Visible = False
            ChkMonitor.Visible = False
            Me.ContextMenuStrip = Nothing
            PlOSDInfoButton.BringToFront()
            If m_PlayHandle >= 0 Then
                RaiseEvent MonitorOSDEditing(MonitorIndex, m_DevInfo)
            End If
        Else
            Me.ContextMenuStrip = CmsMonitor
            If m_PlayHandle >= 0 Then
                RaiseEvent MonitorOSDEditingCompleted(MonitorIndex, m_DevInfo)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Pushes each tagged box's structure to the device. nType keeps the type of the last tagged
    ''' box, and that value decides which branch after the loop runs; with no tagged boxes it stays
    ''' 0 (ONVIF).
    ''' </summary>
    Private Sub m_SetOSDBW_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles m_SetOSDBW.DoWork
        Dim bHaveSetOSD As Boolean = False
        Dim nType As Integer = 0 '0:ONVIF 1:CGI
        Dim pCGIOSDs() As SysCGI.Param.ClsOSD.OSDStructure = Nothing

        If m_CChkOSD IsNot Nothing Then
            For Each pCtl As MireRen.CtlCheckBox In m_CChkOSD
                If pCtl.Tag IsNot Nothing Then
                    Dim pOSD As New SysONVIF.MediaConf.ClsOSD.OSDStructure
                    Dim pCGIOSD As New SysCGI.Param.ClsOSD.OSDStructure

                    If pCtl.Tag.GetType Is GetType(SysONVIF.MediaConf.ClsOSD.OSDStructure) Then
                        nType = 0
                        pOSD = pCtl.Tag
                    ElseIf pCtl.Tag.GetType Is GetType(SysCGI.Param.ClsOSD.OSDStructure) Then
                        nType = 1
                        pCGIOSD = pCtl.Tag
                    End If

                    If nType = 0 Then
                        '先在数据库中删掉
                        If G_OSDs.ContainsOSD(Device.DeviceID, pOSD.Token) Then G_OSDs.Remove(Device.DeviceID, pOSD)

                        'OSD已经设置到设备中了，所以需要先检查下OSD是否存在，如果存在，则修改，不存在则创建
                        If pCtl.Checked Then
                            If Device.ONVIF.MediaConf.OSD.OSDs.ContainsKey(pOSD.Token) Then
                                Device.ONVIF.MediaConf.OSD.SetOSD(pOSD)
                            Else
                                Device.ONVIF.MediaConf.OSD.CreateOSD(pOSD)
                            End If
                        Else
                            G_OSDs.Add(Device.DeviceID, pOSD)
                            '如果设备中存在，删掉
                            If Device.ONVIF.MediaConf.OSD.OSDs.ContainsKey(pOSD.Token) Then
                                Device.ONVIF.MediaConf.OSD.DeleteOSD(pOSD)
                            End If
                        End If


                        bHaveSetOSD = True
                    ElseIf nType = 1 Then
                        ' CGI OSDs are never deleted; an unchecked box is sent with Enable 0.
                        If pCtl.Checked Then
                            pCGIOSD.Enable = 1
                        Else
                            pCGIOSD.Enable = 0
                        End If

                        ' The array grows by one per CGI box. With Length 2, ReDim Preserve (2)
                        ' gives 3 elements, and the new one is index 2, which is Length-1.
                        If pCGIOSDs Is Nothing Then
                            ReDim pCGIOSDs(0)
                        Else
                            ReDim Preserve pCGIOSDs(pCGIOSDs.Length)
                        End If
                        pCGIOSDs(pCGIOSDs.Length - 1) = pCGIOSD
                    End If
                End If
            Next
        End If

        '--------------------------------------------------------------------------------------'
        If nType = 0 Then
            'OSDCanvas控件需要特殊处理
            If m_CChkOSDDate IsNot Nothing AndAlso m_CChkOSDDate.Tag IsNot Nothing Then
                Dim pOSD As SysONVIF.MediaConf.ClsOSD.OSDStructure = m_CChkOSDDate.Tag
                ' The shared date/time OSD follows the same remove, set/create or store-and-delete
                ' steps, and it stays on the device while either half is checked.
                If G_OSDs.ContainsOSD(Device.DeviceID, pOSD.Token) Then G_OSDs.Remove(Device.DeviceID, pOSD)

                If m_CChkOSDDate.Checked OrElse m_CChkOSDTime.Checked Then
                    If Device.ONVIF.MediaConf.OSD.OSDs.ContainsKey(pOSD.Token) Then
                        Device.ONVIF.MediaConf.OSD.SetOSD(pOSD)
                    Else
                        Device.ONVIF.MediaConf.OSD.CreateOSD(pOSD)
                    End If
                Else
                    G_OSDs.Add(Device.DeviceID, pOSD)
                    '如果设备中存在，删掉
                    If Device.ONVIF.MediaConf.OSD.OSDs.ContainsKey(pOSD.Token) Then
                        Device.ONVIF.MediaConf.OSD.DeleteOSD(pOSD)
                    End If
                End If
                bHaveSetOSD = True
            End If

            ' The store is saved and the device list re-read only if some ONVIF OSD was processed.
            ' This keeps the token checks of the next save in step with the device.
            If bHaveSetOSD Then
                G_OSDs.SaveOSDs()
                Device.ONVIF.MediaConf.OSD.GetOSDs()
            End If
        ElseIf nType = 1 Then
            If pCGIOSDs IsNot Nothing Then
                ' All CGI OSDs are sent in a single call, then read back.
                Device.CGI.Param.OSD.SetOSDs(pCGIOSDs)
                Device.CGI.Param.OSD.GetOSDs()
            End If
        End If
        '--------------------------------------------------------------------------------------'
    End Sub

    ''' <summary>
    ''' BackgroundWorker raises this event on the UI thread, so it is safe to rebuild the OSD boxes
    ''' and raise the control's event here.
    ''' </summary>
    Private Sub m_SetOSDBW_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles m_SetOSDBW.RunWorkerCompleted
        '重新载入OSD信息
        LoadOSDInfo()

        RaiseEvent MonitorOSDReLoaded(MonitorIndex, m_DevInfo)
    End Sub

    Private Sub CtlMonitor_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' If no visible box has a Tag, nType stays 0 and the ONVIF date/time step below still
        ' runs.
        Dim nType As Integer = 0 '0:ONVIF 1:CGI

        '通知SDK显示区域已经发生改变
        If m_PlayHandle >= 0 AndAlso m_DevInfo IsNot Nothing AndAlso m_DevInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM AndAlso m_DevInfo.ICam IsNot Nothing Then
            m_DevInfo.ICam.CameraSetDisplaySize(PicMonitor.Width, PicMonitor.Height)
        End If

        If m_CChkOSD IsNot Nothing Then
            For Each pCtl As MireRen.CtlCheckBox In m_CChkOSD
                ' Each visible tagged box is placed again from its stored position, so boxes keep
                ' their relative place in the picture as the control changes size. Hidden boxes
                ' are placed when they next become visible.
                If pCtl.Visible AndAlso pCtl.Tag IsNot Nothing Then
                    Dim pOSD As New SysONVIF.MediaConf.ClsOSD.OSDStructure
                    Dim pCGIOSD As New SysCGI.Param.ClsOSD.OSDStructure

                    If pCtl.Tag.GetType Is GetType(SysONVIF.MediaConf.ClsOSD.OSDStructure) Then
                        nType = 0
                        pOSD = pCtl.Tag
                    ElseIf pCtl.Tag.GetType Is GetType(SysCGI.Param.ClsOSD.OSDStructure) Then
                        nType = 1
                        pCGIOSD = pCtl.Tag
                    End If

                    If nType = 0 Then
                        pCtl.Left = CInt((1 + pOSD.Position.Pos.X) / 2 * Me.Width) - pCtl.CaptionLWidth
                        pCtl.Top = (1 - pOSD.Position.Pos.Y) / 2 * Me.Height
                    ElseIf nType = 1 Then
                        pCtl.Left = CInt((pCGIOSD.Pos.X / CGI_MAX_WIDTH) * Me.Width) - pCtl.CaptionLWidth
                        pCtl.Top = (pCGIOSD.Pos.Y / CGI_MAX_HEIGHT) * Me.Height
                    End If
                End If
            Next
        End If

        '--------------------------------------------------------------------------------------'
        If nType = 0 Then
            'OSDCanvas控件需要特殊处理
            If m_CChkOSDDate IsNot Nothing AndAlso m_CChkOSDDate.Visible AndAlso m_CChkOSDDate.Tag IsNot Nothing Then
                Dim pOSD As SysONVIF.MediaConf.ClsOSD.OSDStructure = m_CChkOSDDate.Tag

                ' This mirrors the date/time placement in CChkOSD_VisibleChanged, where a Time OSD
                ' anchors the time box and any other type anchors the date box.
                If UCase(pOSD.TextString.Type) = UCase("Time") Then
                    m_CChkOSDTime.Left = CInt((1 + pOSD.Position.Pos.X) / 2 * Me.Width) - m_CChkOSDDate.CaptionLWidth
                    m_CChkOSDTime.Top = (1 - pOSD.Position.Pos.Y) / 2 * Me.Height

                    m_CChkOSDDate.Left = m_CChkOSDTime.Left - m_CChkOSDDate.Width
                    m_CChkOSDDate.Top = m_CChkOSDTime.Top
                Else
                    m_CChkOSDDate.Left = CInt((1 + pOSD.Position.Pos.X) / 2 * Me.Width) - m_CChkOSDDate.CaptionLWidth
                    m_CChkOSDDate.Top = (1 - pOSD.Position.Pos.Y) / 2 * Me.Height

                    m_CChkOSDTime.Left = m_CChkOSDDate.Left + m_CChkOSDDate.Width
                    m_CChkOSDTime.Top = m_CChkOSDDate.Top
                End If


            End If
        End If
        '--------------------------------------------------------------------------------------'
        If PlOSDInfoButton.Left < 0 Then
            PlOSDInfoButton.Left = 0
        End If
        If PlOSDInfoButton.Top < 0 Then
            PlOSDInfoButton.Top = 0
        End If

        If PlOSDInfoButton.Left + PlOSDInfoButton.Width > Me.Width Then
            PlOSDInfoButton.Left = Me.Width - PlOSDInfoButton.Width
        End If
        If PlOSDInfoButton.Top + PlOSDInfoButton.Height > Me.Height Then
            PlOSDInfoButton.Top = Me.Height - PlOSDInfoButton.Height
        End If

        ' Integer division centres the configuration panel; with Width 801 and a panel 200 wide,
        ' Left is 300.
        PlPicHConfigUI.Left = (Me.Width - PlPicHConfigUI.Width) \ 2
        PlPicHConfigUI.Top = (Me.Height - PlPicHConfigUI.Height) \ 2
    End Sub
End Class
