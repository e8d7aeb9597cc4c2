' A grid of picture buttons for editing and picking the presets held in G_Presets, shown inside a
' user control. Init gathers the sample images from PlImgs and then, through InitCustomPresets,
' builds one CtlPicButton per preset; each button carries its DBPresetInfo in Tag. Buttons are
' stored under consecutive keys from zero, which AddPreset and RemovePreset keep unbroken. The
' CheckedEvent handler keeps at most one button checked and tracks it in SelectedIndex, and the
' Selected* properties read and edit the preset of that button. SavePresets copies the presets
' back into G_Presets and persists them.
Option Compare Text

Imports MireRen
Imports NorneTia

Public Class CtlCustomPresets

    ''' <summary>
    ''' ConfigMode gives new buttons captions and check behaviour, and UserMode turns both off; the
    ''' mode is only read when buttons are created, so set DisplayMode before Init.
    ''' </summary>
    Public Enum DisplayModeEnum
        UserMode
        ConfigMode
    End Enum

    ''' <summary>
    ''' Raised after the checked state changes, with the sender's preset and its new state.
    ''' </summary>
    Public Event PresetSelectedEvent(preset As ClsDBPresets.DBPresetInfo, checked As Boolean)
    Public Event PresetClickEvent(preset As ClsDBPresets.DBPresetInfo)

    Private m_DisplayMode As DisplayModeEnum
    ''' <summary>
    ''' Keys run from 0 to Count-1 in display order; AddPreset uses Count as the next key, so a gap
    ''' would break it.
    ''' </summary>
    Private m_Presets As Dictionary(Of Integer, CtlPicButton)
    ''' <summary>
    ''' Keyed by the number in each PicImg control name, from 0 to 15; exposed only through
    ''' PresetImages.
    ''' </summary>
    Private m_PresetImages As Dictionary(Of Integer, Image)
    ''' <summary>
    ''' May hold a value with no matching button; the getter then reports -1.
    ''' </summary>
    Private m_SelectedIndex As Integer

    Public Property SelectedIndex As Integer
        Set(value As Integer)
            m_SelectedIndex = value
            ' Out-of-range values are stored but check nothing. Init's -1 stops at the first test,
            ' so m_Presets may still be Nothing then.
            If m_SelectedIndex >= 0 AndAlso m_SelectedIndex <= m_Presets.Count - 1 Then
                m_Presets(m_SelectedIndex).Checked = True
            End If
        End Set
        Get
            ' Gives -1 before any buttons exist, or when the stored index has no button, such as
            ' after the last button is removed.
            If m_SelectedIndex >= 0 AndAlso m_Presets IsNot Nothing AndAlso m_SelectedIndex <= m_Presets.Count - 1 Then
                Return m_SelectedIndex
            End If
            Return -1
        End Get
    End Property

    Public Property SelectedPresetToolTip As String
        Set
            Try
                If SelectedIndex >= 0 Then
                    Dim ctl As CtlPicButton = m_Presets(SelectedIndex)
                    Dim preset As ClsDBPresets.DBPresetInfo = ctl.Tag
                    ctl.Caption = Value
                    Try
                        ' The displayed tooltip prefers the language text for the preset's
                        ' PresetValue, and uses the new value only if that lookup throws.
                        ctl.ToolTip = G_LangWK.GetUnit("commons").GetUnit("preset").GetUnit(preset.PresetValue).GetText
                    Catch ex As Exception
                        ctl.ToolTip = Value
                    End Try
                    preset.PresetTooltip = Value
                    ' Writes the edited preset back into Tag, so the change is kept whether
                    ' DBPresetInfo is a class or a structure.
                    ctl.Tag = preset
                End If
            Catch ex As Exception
            End Try
        End Set
        Get
            Try
                If SelectedIndex >= 0 Then
                    Dim ctl As CtlPicButton = m_Presets(SelectedIndex)
                    Dim preset As ClsDBPresets.DBPresetInfo = ctl.Tag
                    Return preset.PresetTooltip
                End If
                ' Gives an empty string when nothing is selected; any error is also turned into an
                ' empty string.
                Return ""
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    Public Property SelectedPresetValue As Integer
        Set
            Try
                If SelectedIndex >= 0 Then
                    Dim ctl As CtlPicButton = m_Presets(SelectedIndex)
                    Dim preset As ClsDBPresets.DBPresetInfo = ctl.Tag
                    preset.PresetValue = Value
                    Try
                        ' The tooltip is looked up again under the new value, so the language text
                        ' follows the change.
                        ctl.ToolTip = G_LangWK.GetUnit("commons").GetUnit("preset").GetUnit(preset.PresetValue).GetText
                    Catch ex As Exception
                        ctl.ToolTip = preset.PresetTooltip
                    End Try
                    ctl.Tag = preset
                End If
            Catch ex As Exception
            End Try
        End Set
        Get
            Try
                If SelectedIndex >= 0 Then
                    Dim ctl As CtlPicButton = m_Presets(SelectedIndex)
                    Dim preset As ClsDBPresets.DBPresetInfo = ctl.Tag
                    Return preset.PresetValue
                End If
                ' -1 means no selection, and the same value is returned on error.
                Return -1
            Catch ex As Exception
                Return -1
            End Try
        End Get
    End Property

    Public Property SelectedPresetImage As String
        Set
            Try
                If SelectedIndex >= 0 Then
                    Dim wkicondir As String = Application.StartupPath + "\data\icons"
                    Dim ctl As CtlPicButton = m_Presets(SelectedIndex)
                    Dim preset As ClsDBPresets.DBPresetInfo = ctl.Tag
                    ' The value is a file name under data\icons in the startup folder; if the file
                    ' is missing, the base image is shown instead.
                    Dim wkfile As String = wkicondir + "\" & value
                    If ModUtility.ExistsFile(wkfile) Then
                        ctl.Image = Image.FromStream(IO.File.OpenRead(wkfile))
                    Else
                        ctl.Image = PicBaseImage.Image
                    End If
                    ' Takes the number out of the file name, e.g. "preset_7.png" becomes
                    ' "PRESET_7.PNG", then "7", then 7. If the text left over is not numeric, CInt
                    ' throws, and the catch leaves Tag unchanged even though the image has already
                    ' been set.
                    preset.PresetImage = CInt(Replace(Replace(UCase(value), "PRESET_", ""), ".PNG", ""))
                    ctl.Tag = preset
                End If
            Catch ex As Exception
            End Try
        End Set
        Get
            Try
                If SelectedIndex >= 0 Then
                    Dim ctl As CtlPicButton = m_Presets(SelectedIndex)
                    Dim preset As ClsDBPresets.DBPresetInfo = ctl.Tag
                    ' Rebuilds the file name from the number, so a new preset whose image is -1
                    ' gives "preset_-1.png".
                    Return "preset_" & preset.PresetImage & ".png"
                End If
                ' "-1" when nothing is selected, but "" on error.
                Return "-1"
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    Public Property DisplayMode As DisplayModeEnum
        Set(value As DisplayModeEnum)
            m_DisplayMode = value
        End Set
        Get
            Return m_DisplayMode
        End Get
    End Property

    Public ReadOnly Property PresetImages As Dictionary(Of Integer, Image)
        Get
            Return m_PresetImages
        End Get
    End Property

    Public Sub Init()

        ' Set first, while m_Presets may still be Nothing; the setter's range test stops before
        ' touching it.
        SelectedIndex = -1

        m_PresetImages = New Dictionary(Of Integer, Image)
        For wki As Integer = 0 To 15
            ' Missing PicImg names are skipped, and existing keys are never overwritten.
            If PlImgs.Controls.ContainsKey("PicImg" & wki) Then
                If Not m_PresetImages.ContainsKey(wki) Then
                    m_PresetImages.Add(wki, CType(PlImgs.Controls("PicImg" & wki), PictureBox).Image)
                End If
            End If
        Next

        If G_Presets IsNot Nothing Then
            InitCustomPresets
        End If

    End Sub

    Public Sub InitCustomPresets()

        Dim wkpicidx As Integer = 0
        ' Button side is a third of the width less 12, e.g. a width of 150 gives 138 / 3 = 46.
        Dim wksize As Integer = (Me.Width - 12) / 3

        m_Presets = New Dictionary(Of Integer, CtlPicButton)
        ' Removes every earlier button, so calling this again rebuilds the whole grid from
        ' G_Presets.
        Me.Controls.Clear()

        For Each pr As ClsDBPresets.DBPresetInfo In G_Presets.Presets
            Dim wkctl As New CtlPicButton
            m_Presets.Add(wkpicidx, wkctl)
            m_Presets(wkpicidx).Index = wkpicidx
            If m_DisplayMode = DisplayModeEnum.ConfigMode Then
                m_Presets(wkpicidx).IsShowCaption = True
                m_Presets(wkpicidx).CheckMode = True
            Else
                m_Presets(wkpicidx).IsShowCaption = False
                m_Presets(wkpicidx).CheckMode = False
            End If
            Dim wkicondir As String = Application.StartupPath + "\data\icons"
            ' Icons are found by number as preset_<PresetImage>.png; the base image is used when
            ' the file is absent.
            Dim wkfile As String = wkicondir + "\preset_" & pr.PresetImage & ".png"
            If ModUtility.ExistsFile(wkfile) Then
                m_Presets(wkpicidx).Image = Image.FromStream(IO.File.OpenRead(wkfile))
            Else
                m_Presets(wkpicidx).Image = PicBaseImage.Image
            End If
            m_Presets(wkpicidx).Size = New Size(wksize, wksize)
            m_Presets(wkpicidx).NormalImageSize = wksize * 0.9
            m_Presets(wkpicidx).Name = pr.PresetName
            m_Presets(wkpicidx).Caption = pr.PresetTooltip
            Try
                m_Presets(wkpicidx).ToolTip = G_LangWK.GetUnit("commons").GetUnit("preset").GetUnit(pr.PresetValue).GetText
            Catch ex As Exception
                m_Presets(wkpicidx).ToolTip = pr.PresetTooltip
            End Try
            Me.Controls.Add(m_Presets(wkpicidx))
            ' Two columns: with a side of 46, column 0 sits at x ≈ 15 and column 1 at 46 + 15.3 +
            ' 15.3 ≈ 77; row r sits at r times the button height plus 6.
            m_Presets(wkpicidx).Location = New Point((wkpicidx Mod 2) * wksize + wksize / 3 + (wkpicidx Mod 2) * wksize / 3, (wkpicidx \ 2) * m_Presets(wkpicidx).Height + 6)
            m_Presets(wkpicidx).Tag = pr
            AddHandler m_Presets(wkpicidx).CheckedEvent, AddressOf m_Presets_CheckedEvent
            AddHandler m_Presets(wkpicidx).Click, AddressOf m_Presets_ClickEvent
            wkpicidx += 1
        Next

    End Sub

    ''' <summary>
    ''' Each button's handler is detached while its Checked is set here and in the SelectedIndex
    ''' setter, so those writes cannot re-enter this handler. The sender takes the reported state
    ''' and every other button is cleared.
    ''' </summary>
    Private Sub m_Presets_CheckedEvent(sender As Object, checked As Boolean)
        For Each b As CtlPicButton In m_Presets.Values
            RemoveHandler b.CheckedEvent, AddressOf m_Presets_CheckedEvent
            If sender Is b Then
                b.Checked = checked
                If checked Then
                    SelectedIndex = b.Index
                Else
                    SelectedIndex = -1
                End If
            Else
                b.Checked = False
            End If
            AddHandler b.CheckedEvent, AddressOf m_Presets_CheckedEvent
        Next
        ' Raised once, after the loop, with the sender's preset rather than the selected one.
        RaiseEvent PresetSelectedEvent(CType(sender, CtlPicButton).Tag, checked)
    End Sub

    Private Sub m_Presets_ClickEvent(sender As Object, e As EventArgs)
        RaiseEvent PresetClickEvent(CType(sender, CtlPicButton).Tag)
    End Sub

    ''' <summary>
    ''' Needs m_Presets already built and G_Presets set; the new preset is added to G_Presets at
    ''' once, before any save.
    ''' </summary>
    Public Sub AddPreset()
        Dim wksize As Integer = (Me.Width - 12) / 3
        Dim pr As New ClsDBPresets.DBPresetInfo
        m_Presets.Add(m_Presets.Count, New CtlPicButton)
        Dim idx As Integer = m_Presets.Count - 1
        pr.PresetID = 0
        ' Takes the lowest free ID, e.g. with IDs 0, 1 and 3 in use it picks 2 and names the
        ' preset "custom2".
        Do While G_Presets.ContainsPresetID(pr.PresetID)
            pr.PresetID += 1
        Loop
        pr.PresetName = "custom" & pr.PresetID
        pr.PresetTooltip = pr.PresetName
        ' -1 marks no icon chosen, which is why the base image is shown.
        pr.PresetImage = -1
        G_Presets.Add(pr)
        m_Presets(idx).Index = idx
        If m_DisplayMode = DisplayModeEnum.ConfigMode Then
            m_Presets(idx).IsShowCaption = True
            m_Presets(idx).CheckMode = True
        Else
            m_Presets(idx).IsShowCaption = False
            m_Presets(idx).CheckMode = False
        End If
        m_Presets(idx).Image = PicBaseImage.Image
        m_Presets(idx).Size = New Size(wksize, wksize)
        m_Presets(idx).NormalImageSize = wksize * 0.9
        m_Presets(idx).Name = pr.PresetName
        m_Presets(idx).Caption = pr.PresetTooltip
        m_Presets(idx).ToolTip = pr.PresetTooltip
        Me.Controls.Add(m_Presets(idx))
        ' The x offset here is half a side, e.g. 23 and 69 for a side of 46, unlike the
        ' third-of-a-side offset in InitCustomPresets.
        m_Presets(idx).Location = New Point((idx Mod 2) * wksize + wksize / 2, (idx \ 2) * m_Presets(idx).Height + 6)
        m_Presets(idx).Tag = pr
        AddHandler m_Presets(idx).CheckedEvent, AddressOf m_Presets_CheckedEvent
        AddHandler m_Presets(idx).Click, AddressOf m_Presets_ClickEvent
        ' Checks and selects the new button.
        SelectedIndex = idx
    End Sub

    Public Sub RemovePreset()
        ' Needs a selection; with SelectedIndex at -1 this lookup throws.
        Dim ctl As CtlPicButton = m_Presets(SelectedIndex)
        Dim idx As Integer = SelectedIndex
        Dim pos As Point = ctl.Location
        ctl.Checked = False
        RemoveHandler ctl.CheckedEvent, AddressOf m_Presets_CheckedEvent
        AddHandler ctl.Click, AddressOf m_Presets_ClickEvent
        m_Presets.Remove(idx)
        ' After removal Count equals the old last key, so this moves every later button down one
        ' key. Each takes the location freed by the one before: removing key 1 of 0..3 moves key 2
        ' into slot 1 and key 3 into slot 2.
        For i = idx + 1 To m_Presets.Count
            Dim ctl2 As CtlPicButton = m_Presets(i)
            Dim pos2 As Point = ctl2.Location
            RemoveHandler ctl2.CheckedEvent, AddressOf m_Presets_CheckedEvent
            RemoveHandler ctl2.Click, AddressOf m_Presets_ClickEvent
            m_Presets.Remove(i)
            m_Presets.Add(i - 1, ctl2)
            m_Presets(i - 1).Index = i - 1
            AddHandler m_Presets(i - 1).CheckedEvent, AddressOf m_Presets_CheckedEvent
            AddHandler m_Presets(i - 1).Click, AddressOf m_Presets_ClickEvent
            m_Presets(i - 1).Location = pos
            pos = pos2
        Next
        Me.Controls.Remove(ctl)
        ' m_SelectedIndex is left as it was, so it now points to the button that moved into the
        ' slot, or reads as -1 if the last one was removed.
        G_Presets.Remove(ctl.Name)
    End Sub

    Public Sub SavePresets()
        For Each b As CtlPicButton In m_Presets.Values
            Dim pr As ClsDBPresets.DBPresetInfo = CType(b.Tag, ClsDBPresets.DBPresetInfo)
            ' The display position becomes the saved order.
            pr.PresetOrder = b.Index
            ' Stored by name, so edits made through Tag reach G_Presets before it is saved.
            G_Presets(pr.PresetName) = pr
        Next
        G_Presets.SavePresets()
        ' Refreshes the tooltips so they match the saved values.
        SetLang()
    End Sub

    Public Sub SetLang()
        ' Does nothing until InitCustomPresets has built the buttons.
        If m_Presets IsNot Nothing Then
            For Each b As CtlPicButton In m_Presets.Values
                Dim pr As ClsDBPresets.DBPresetInfo = CType(b.Tag, ClsDBPresets.DBPresetInfo)
                Try
                    ' Uses the current language text for each preset's value, and falls back to
                    ' its stored tooltip if the lookup throws.
                    b.ToolTip = G_LangWK.GetUnit("commons").GetUnit("preset").GetUnit(pr.PresetValue).GetText
                Catch ex As Exception
                    b.ToolTip = pr.PresetTooltip
                End Try
            Next
        End If
    End Sub

End Class
