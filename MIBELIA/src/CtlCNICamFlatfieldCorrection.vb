Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

''' <summary>
''' Flat-field correction of a CNICAM camera: a dark-field and a light-field frame are taken from
''' the live picture, then handed with the reference and corrected regions to the camera
''' (CNICamFlatFieldingCorrectSetParameter). The result can be saved to and loaded from a file.
''' </summary>
Public Class CtlCNICamFlatfieldCorrection

    ''' <summary>
    ''' The device whose ICam every camera action uses; while it or its ICam is Nothing, TakeField
    ''' and the Apply, Save and Load handlers return at once and leave the result label unchanged.
    ''' </summary>
    Private m_DeviceInfo As ClsDBDevices.DBDeviceInfo

    ' Each field keeps its frame header (a boxed tSdkFrameHead) and a copy of its pixels in the
    ' layout of the camera's frame buffer, which the SDK reads.
    Private m_DarkHead As Object
    Private m_DarkBuf As IntPtr = IntPtr.Zero
    Private m_LightHead As Object
    Private m_LightBuf As IntPtr = IntPtr.Zero

    ''' <summary>
    ''' Setting a new device keeps any fields taken from the previous one; only Init, through
    ''' FreeFields, discards them.
    ''' </summary>
    Public Property DeviceInfo() As ClsDBDevices.DBDeviceInfo
        Get
            Return m_DeviceInfo
        End Get
        Set(value As ClsDBDevices.DBDeviceInfo)
            m_DeviceInfo = value
        End Set
    End Property

    ''' <summary>Starts over with no field taken.</summary>
    Public Sub Init()
        ' Freeing both buffers sets them back to Zero. A later Apply therefore asks for new fields
        ' instead of sending frames from before the reset.
        FreeFields()
        PicDark.Image = Nothing
        PicLight.Image = Nothing
        LblResult.Text = ""
        ' A width or height of 0 marks a region as unset, so the next TakeField fills it with the
        ' whole frame.
        For Each nud In {NudRefLeft, NudRefTop, NudRefWidth, NudRefHeight, NudActLeft, NudActTop, NudActWidth, NudActHeight}
            nud.Value = 0
        Next
    End Sub

    Public Sub SetLang()
        Dim lu As GSLang.ClsLangUnit = G_LangWK.GetUnit("controls").GetUnit("CtlCNICamFlatfieldCorrection")

        GrpDark.Text = lu.GetUnit("GrpDark").GetText("Dark field")
        GrpLight.Text = lu.GetUnit("GrpLight").GetText("Light field")
        BtnDark.Text = lu.GetUnit("BtnDark").GetText("Take dark field")
        BtnLight.Text = lu.GetUnit("BtnLight").GetText("Take light field")
        GrpRefRegion.Text = lu.GetUnit("GrpRefRegion").GetText("Reference region")
        GrpActRegion.Text = lu.GetUnit("GrpActRegion").GetText("Corrected region")
        ' Left, Top, Width and Height each use one language entry for both regions, so the two
        ' groups always show the same labels.
        For Each lbl In {LblRefLeft, LblActLeft}
            lbl.Text = lu.GetUnit("LblLeft").GetText("Left")
        Next
        For Each lbl In {LblRefTop, LblActTop}
            lbl.Text = lu.GetUnit("LblTop").GetText("Top")
        Next
        For Each lbl In {LblRefWidth, LblActWidth}
            lbl.Text = lu.GetUnit("LblWidth").GetText("Width")
        Next
        For Each lbl In {LblRefHeight, LblActHeight}
            lbl.Text = lu.GetUnit("LblHeight").GetText("Height")
        Next
        BtnApply.Text = lu.GetUnit("BtnApply").GetText("Apply")
        BtnSave.Text = lu.GetUnit("BtnSave").GetText("Save to file...")
        BtnLoad.Text = lu.GetUnit("BtnLoad").GetText("Load from file...")
    End Sub

    Private Sub BtnDark_Click(sender As Object, e As EventArgs) Handles BtnDark.Click
        ' Both fields are passed ByRef, so TakeField replaces the stored header and buffer
        ' themselves.
        TakeField(PicDark, m_DarkHead, m_DarkBuf)
    End Sub

    Private Sub BtnLight_Click(sender As Object, e As EventArgs) Handles BtnLight.Click
        TakeField(PicLight, m_LightHead, m_LightBuf)
    End Sub

    ''' <summary>
    ''' Takes the camera's current frame. The first field taken sets both regions to the whole frame
    ''' when they are still empty.
    ''' </summary>
    Private Sub TakeField(pic As PictureBox, ByRef head As Object, ByRef buf As IntPtr)
        If m_DeviceInfo Is Nothing OrElse m_DeviceInfo.ICam Is Nothing Then
            Exit Sub
        End If
        Try
            Dim frameHead As Object = Nothing
            Dim img As Image = m_DeviceInfo.ICam.GetCNICamImage(frameHead)
            ' Only this field's old buffer is freed, just before its replacement is built. Taking
            ' a field again does not leak, and the other field is not touched.
            If buf <> IntPtr.Zero Then
                Marshal.FreeHGlobal(buf)
            End If
            buf = FrameBuffer(img)
            head = frameHead
            pic.Image = img

            ' Each region is checked on its own. For example, with both regions unset, a 1280x1024
            ' dark field sets each to Left 0, Top 0, Width 1280, Height 1024, and a later light
            ' field leaves them as they are.
            If NudActWidth.Value = 0 OrElse NudActHeight.Value = 0 Then
                NudActLeft.Value = 0 : NudActTop.Value = 0 : NudActWidth.Value = img.Width : NudActHeight.Value = img.Height
            End If
            If NudRefWidth.Value = 0 OrElse NudRefHeight.Value = 0 Then
                NudRefLeft.Value = 0 : NudRefTop.Value = 0 : NudRefWidth.Value = img.Width : NudRefHeight.Value = img.Height
            End If
            LblResult.Text = ""
        Catch ex As Exception
            ' A failure shows only its message in the label.
            LblResult.Text = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' The pixels of a picture made by GetCNICamImage, back in the frame buffer's layout: 24-bit,
    ''' rows without padding, bottom row first (the bitmap was built bottom-up from that buffer).
    ''' </summary>
    Private Shared Function FrameBuffer(img As Image) As IntPtr
        Using bmp As New Bitmap(img)
            ' Locking as Format24bppRgb gives 3 bytes per pixel whatever the source format. Stride
            ' can exceed Width*3 because rows are padded to 4 bytes, so rows are copied one at a
            ' time through a row array.
            Dim data As BitmapData = bmp.LockBits(New Rectangle(0, 0, bmp.Width, bmp.Height), ImageLockMode.ReadOnly, PixelFormat.Format24bppRgb)
            Dim rowLen As Integer = bmp.Width * 3
            Dim row(rowLen - 1) As Byte
            ' The caller owns this block and must release it with Marshal.FreeHGlobal, as
            ' TakeField and FreeFields do.
            Dim buf As IntPtr = Marshal.AllocHGlobal(rowLen * bmp.Height)
            For y As Integer = 0 To bmp.Height - 1
                Marshal.Copy(New IntPtr(data.Scan0.ToInt64() + CLng(y) * data.Stride), row, 0, rowLen)
                ' Row y is written at row Height-1-y, which flips the picture. With a height of
                ' 480, row 0 lands at offset 479*rowLen and row 479 at offset 0.
                Marshal.Copy(row, 0, New IntPtr(buf.ToInt64() + CLng(bmp.Height - 1 - y) * rowLen), rowLen)
            Next
            bmp.UnlockBits(data)
            Return buf
        End Using
    End Function

    Private Sub BtnApply_Click(sender As Object, e As EventArgs) Handles BtnApply.Click
        If m_DeviceInfo Is Nothing OrElse m_DeviceInfo.ICam Is Nothing Then
            Exit Sub
        End If
        ' Both fields are needed, but the region values are sent without checks against the frame
        ' size.
        If m_DarkBuf = IntPtr.Zero OrElse m_LightBuf = IntPtr.Zero Then
            LblResult.Text = G_LangWK.GetUnit("controls").GetUnit("CtlCNICamFlatfieldCorrection").GetUnit("msgs").GetUnit("000").GetText("Take the dark field and the light field first.")
            Exit Sub
        End If

        ' The regions are read when Apply is clicked, so edits made after taking the fields take
        ' effect.
        Dim refRegion As New ClsICamCtrl.ICamRectStructure With {.Left = NudRefLeft.Value, .Top = NudRefTop.Value, .Width = NudRefWidth.Value, .Height = NudRefHeight.Value}
        Dim actRegion As New ClsICamCtrl.ICamRectStructure With {.Left = NudActLeft.Value, .Top = NudActTop.Value, .Width = NudActWidth.Value, .Height = NudActHeight.Value}
        ' Each buffer goes with its own header, and the SDK's return code is shown through
        ' ShowResult.
        ShowResult(m_DeviceInfo.ICam.CNICamFlatFieldingCorrectSetParameter(m_DarkBuf, m_DarkHead, m_LightBuf, m_LightHead, refRegion, actRegion))
    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        If m_DeviceInfo Is Nothing OrElse m_DeviceInfo.ICam Is Nothing Then
            Exit Sub
        End If
        Using dlg As New SaveFileDialog
            ' Save and Load pass only a file path to the camera and use none of the fields, so
            ' they work before any field is taken.
            dlg.Filter = "*.ffc|*.ffc|*.*|*.*"
            If dlg.ShowDialog(Me) = DialogResult.OK Then
                ShowResult(m_DeviceInfo.ICam.CNICamFlatFieldingCorrectSaveParameterToFile(dlg.FileName))
            End If
        End Using
    End Sub

    Private Sub BtnLoad_Click(sender As Object, e As EventArgs) Handles BtnLoad.Click
        If m_DeviceInfo Is Nothing OrElse m_DeviceInfo.ICam Is Nothing Then
            Exit Sub
        End If
        Using dlg As New OpenFileDialog
            dlg.Filter = "*.ffc|*.ffc|*.*|*.*"
            If dlg.ShowDialog(Me) = DialogResult.OK Then
                ShowResult(m_DeviceInfo.ICam.CNICamFlatFieldingCorrectLoadParameterFromFile(dlg.FileName))
            End If
        End Using
    End Sub

    ''' <summary>Success, or the SDK's error text for the code.</summary>
    Private Sub ShowResult(ret As Integer)
        If ret = ClsChinaVision.CAMERA_STATUS_SUCCESS Then
            LblResult.Text = G_LangWK.GetUnit("controls").GetUnit("CtlCNICamFlatfieldCorrection").GetUnit("msgs").GetUnit("001").GetText("Done.")
        Else
            ' Codes other than success are looked up by their hexadecimal text, so a return of 26
            ' becomes the key "1A".
            LblResult.Text = G_LangWK.GetUnit("sdk").GetUnit("MVCAMSDK").GetUnit("ErrorCode").GetUnit(Hex(ret)).GetText()
        End If
    End Sub

    Private Sub FreeFields()
        ' Each pointer is reset to Zero after freeing, so a second FreeFields or a later TakeField
        ' never frees the same block twice.
        If m_DarkBuf <> IntPtr.Zero Then
            Marshal.FreeHGlobal(m_DarkBuf)
            m_DarkBuf = IntPtr.Zero
        End If
        If m_LightBuf <> IntPtr.Zero Then
            Marshal.FreeHGlobal(m_LightBuf)
            m_LightBuf = IntPtr.Zero
        End If
        m_DarkHead = Nothing
        m_LightHead = Nothing
    End Sub

End Class
