' Stand-in for the camera sensor and for the MvCameraControl SDK's image handling: generated
' frames (a moving scene with serial, frame number and time) packed in the camera's pixel
' format, conversion for display and saving, painting into a window handle, BMP/JPEG/PNG/TIFF
' files, and an uncompressed AVI writer for recordings. Used only by MvCamCtrlSDK.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices
Imports P = MIBELIA.MvCamCtrlSDK.MvGvspPixelType

''' <summary>
''' Produces frames in software instead of reading a sensor. RenderFrame draws a gradient scene with
''' a bar that moves six pixels per frame, a disc and a caption of serial, frame number and time,
''' scales it by brightness and packs it in Mono8, Mono10, Mono12, RGB8 or BGR8, the only formats
''' handled here. ToBgr turns such buffers back into top-down BGR, which feeds ToBitmap, Paint and
''' SaveImage. MvAviWriter records the same BGR frames as an uncompressed AVI whose frame counts and
''' chunk sizes are written as zero at first and patched in Close.
''' </summary>
Friend Module MvCamImages

    ''' <summary>Bytes per pixel of the formats the stand-in produces and reads; 0 for others.</summary>
    Friend Function BytesPerPixel(fmt As Integer) As Integer
        Select Case CType(fmt, P)
            Case P.PixelType_Gvsp_Mono8 : Return 1
            Case P.PixelType_Gvsp_Mono10, P.PixelType_Gvsp_Mono12 : Return 2
            Case P.PixelType_Gvsp_RGB8_Packed, P.PixelType_Gvsp_BGR8_Packed : Return 3
        End Select
        Return 0
    End Function

    Friend Function IsMono(fmt As Integer) As Boolean
        Dim bpp = BytesPerPixel(fmt)
        Return bpp = 1 OrElse bpp = 2
    End Function

    ''' <summary>Draws frame frameNum of the scene into dest as w × h pixels of fmt. brightness
    ''' scales the pixel values (exposure and gain), reverseX mirrors the sensor lines.</summary>
    Friend Sub RenderFrame(serial As String, w As Integer, h As Integer, fmt As Integer, frameNum As UInteger,
                           brightness As Double, reverseX As Boolean, dest As IntPtr)
        Dim bgr As Byte()
        Using bmp As New Bitmap(w, h, PixelFormat.Format24bppRgb)
            Using g = Graphics.FromImage(bmp)
                Using br As New LinearGradientBrush(New Rectangle(0, 0, w, h), Color.FromArgb(30, 60, 110), Color.FromArgb(230, 210, 150), LinearGradientMode.ForwardDiagonal)
                    g.FillRectangle(br, 0, 0, w, h)
                End Using
                Dim barW As Integer = Math.Max(4, w \ 32)
                g.FillRectangle(Brushes.White, CInt((frameNum * 6L) Mod (w + barW)) - barW, 0, barW, h)
                g.FillEllipse(Brushes.DarkRed, w \ 2 - h \ 6, h \ 2 - h \ 6, h \ 3, h \ 3)
                Try
                    Using font As New Font(FontFamily.GenericMonospace, Math.Max(10, h \ 20), FontStyle.Bold, GraphicsUnit.Pixel)
                        g.DrawString(serial & "  #" & frameNum & vbLf & Now.ToString("yyyy-MM-dd HH:mm:ss.fff"), font, Brushes.Yellow, 6, 6)
                    End Using
                Catch ex As Exception
                    ' No usable font on this host: the frame goes without its caption.
                End Try
            End Using
            If reverseX Then bmp.RotateFlip(RotateFlipType.RotateNoneFlipX)
            bgr = ReadBgr(bmp)
        End Using
        Dim scale(255) As Integer
        For v = 0 To 255
            scale(v) = CInt(Math.Min(255.0, v * brightness))
        Next
        Dim bpp = BytesPerPixel(fmt)
        Dim out(w * h * bpp - 1) As Byte
        For i = 0 To w * h - 1
            Dim b = scale(bgr(3 * i)), gr = scale(bgr(3 * i + 1)), r = scale(bgr(3 * i + 2))
            Select Case CType(fmt, P)
                Case P.PixelType_Gvsp_RGB8_Packed
                    out(3 * i) = CByte(r) : out(3 * i + 1) = CByte(gr) : out(3 * i + 2) = CByte(b)
                Case P.PixelType_Gvsp_BGR8_Packed
                    out(3 * i) = CByte(b) : out(3 * i + 1) = CByte(gr) : out(3 * i + 2) = CByte(r)
                Case Else
                    Dim lum = (299 * r + 587 * gr + 114 * b) \ 1000
                    If bpp = 1 Then
                        out(i) = CByte(lum)
                    Else
                        Dim v = If(fmt = P.PixelType_Gvsp_Mono10, lum * 1023 \ 255, lum * 4095 \ 255)
                        out(2 * i) = CByte(v And &HFF) : out(2 * i + 1) = CByte(v >> 8)
                    End If
            End Select
        Next
        Marshal.Copy(out, 0, dest, out.Length)
    End Sub

    ''' <summary>The frame at data as top-down BGR bytes (3 per pixel), or Nothing when the
    ''' format is not one of the stand-in's or the data is shorter than w × h pixels.</summary>
    Friend Function ToBgr(data As IntPtr, len As Long, w As Integer, h As Integer, fmt As Integer) As Byte()
        Dim bpp = BytesPerPixel(fmt)
        If bpp = 0 OrElse w <= 0 OrElse h <= 0 OrElse data = IntPtr.Zero OrElse len < CLng(w) * h * bpp Then Return Nothing
        Dim src(w * h * bpp - 1) As Byte
        Marshal.Copy(data, src, 0, src.Length)
        Dim bgr(w * h * 3 - 1) As Byte
        For i = 0 To w * h - 1
            Select Case CType(fmt, P)
                Case P.PixelType_Gvsp_RGB8_Packed
                    bgr(3 * i) = src(3 * i + 2) : bgr(3 * i + 1) = src(3 * i + 1) : bgr(3 * i + 2) = src(3 * i)
                Case P.PixelType_Gvsp_BGR8_Packed
                    bgr(3 * i) = src(3 * i) : bgr(3 * i + 1) = src(3 * i + 1) : bgr(3 * i + 2) = src(3 * i + 2)
                Case Else
                    Dim v As Integer = src(i * bpp)
                    If bpp = 2 Then v = ((src(2 * i + 1) << 8) Or src(2 * i)) >> If(fmt = P.PixelType_Gvsp_Mono10, 2, 4)
                    bgr(3 * i) = CByte(Math.Min(v, 255)) : bgr(3 * i + 1) = bgr(3 * i) : bgr(3 * i + 2) = bgr(3 * i)
            End Select
        Next
        Return bgr
    End Function

    Private Function ReadBgr(bmp As Bitmap) As Byte()
        Dim w = bmp.Width, h = bmp.Height
        Dim bd = bmp.LockBits(New Rectangle(0, 0, w, h), ImageLockMode.ReadOnly, PixelFormat.Format24bppRgb)
        Dim bgr(w * h * 3 - 1) As Byte
        For y = 0 To h - 1
            Marshal.Copy(bd.Scan0 + y * bd.Stride, bgr, y * w * 3, w * 3)
        Next
        bmp.UnlockBits(bd)
        Return bgr
    End Function

    Friend Function ToBitmap(bgr As Byte(), w As Integer, h As Integer) As Bitmap
        Dim bmp As New Bitmap(w, h, PixelFormat.Format24bppRgb)
        Dim bd = bmp.LockBits(New Rectangle(0, 0, w, h), ImageLockMode.WriteOnly, PixelFormat.Format24bppRgb)
        For y = 0 To h - 1
            Marshal.Copy(bgr, y * w * 3, bd.Scan0 + y * bd.Stride, w * 3)
        Next
        bmp.UnlockBits(bd)
        Return bmp
    End Function

    ''' <summary>Paints bmp stretched over the window hWnd, on the window's own thread when it is
    ''' one of this program's controls, and disposes it.</summary>
    Friend Sub Paint(hWnd As IntPtr, bmp As Bitmap)
        Dim ctl As Control = Control.FromHandle(hWnd)
        Dim draw As Action =
            Sub()
                Try
                    Using g = Graphics.FromHwnd(hWnd)
                        g.DrawImage(bmp, If(ctl IsNot Nothing, ctl.ClientRectangle, Rectangle.Round(g.VisibleClipBounds)))
                    End Using
                Catch ex As Exception
                    ' The window went away meanwhile.
                Finally
                    bmp.Dispose()
                End Try
            End Sub
        If ctl IsNot Nothing AndAlso ctl.InvokeRequired Then
            Try
                ctl.BeginInvoke(draw)
            Catch ex As Exception
                bmp.Dispose()
            End Try
        Else
            draw()
        End If
    End Sub

    Friend Function SaveImage(bmp As Bitmap, file As String, type As MvCamCtrlSDK.MV_SAVE_IAMGE_TYPE, quality As UInteger) As Integer
        Try
            Select Case type
                Case MvCamCtrlSDK.MV_SAVE_IAMGE_TYPE.MV_Image_Bmp : bmp.Save(file, ImageFormat.Bmp)
                Case MvCamCtrlSDK.MV_SAVE_IAMGE_TYPE.MV_Image_Png : bmp.Save(file, ImageFormat.Png)
                Case MvCamCtrlSDK.MV_SAVE_IAMGE_TYPE.MV_Image_Tif : bmp.Save(file, ImageFormat.Tiff)
                Case MvCamCtrlSDK.MV_SAVE_IAMGE_TYPE.MV_Image_Jpeg
                    If quality < 50 OrElse quality > 99 Then Return MvCamCtrlSDK.MV_E_PARAMETER
                    Dim codec = ImageCodecInfo.GetImageEncoders().First(Function(c) c.FormatID = ImageFormat.Jpeg.Guid)
                    Using ps As New EncoderParameters(1)
                        ps.Param(0) = New EncoderParameter(Encoder.Quality, CLng(quality))
                        bmp.Save(file, codec, ps)
                    End Using
                Case Else : Return MvCamCtrlSDK.MV_E_PARAMETER
            End Select
            Return MvCamCtrlSDK.MV_OK
        Catch ex As Exception
            Return MvCamCtrlSDK.MV_E_RESOURCE
        End Try
    End Function
End Module

''' <summary>Writes an uncompressed AVI (RIFF AVI with one DIB video stream, 8-bit grey with a
''' palette or 24-bit colour, and an idx1 index).</summary>
Friend Class MvAviWriter
    Private ReadOnly m_Out As BinaryWriter
    Private ReadOnly m_Width, m_Height, m_Bits, m_Stride As Integer
    Private ReadOnly m_Index As New List(Of Integer)
    Private ReadOnly m_FramesPos, m_LengthPos, m_MoviSizePos As Long

    Public Sub New(file As String, w As Integer, h As Integer, fps As Single, mono As Boolean)
        m_Width = w : m_Height = h : m_Bits = If(mono, 8, 24)
        m_Stride = (w * m_Bits \ 8 + 3) And Not 3
        Dim imageSize As Integer = m_Stride * h
        Dim strfSize As Integer = 40 + If(mono, 1024, 0)
        m_Out = New BinaryWriter(IO.File.Create(file))
        Tag("RIFF") : m_Out.Write(0) : Tag("AVI ")
        Tag("LIST") : m_Out.Write(4 + 64 + 12 + 64 + 8 + strfSize) : Tag("hdrl")
        Tag("avih") : m_Out.Write(56)
        m_Out.Write(CInt(1000000 / fps)) : m_Out.Write(CInt(imageSize * fps)) : m_Out.Write(0) : m_Out.Write(&H10)
        m_FramesPos = m_Out.BaseStream.Position
        m_Out.Write(0) : m_Out.Write(0) : m_Out.Write(1) : m_Out.Write(imageSize) : m_Out.Write(w) : m_Out.Write(h)
        m_Out.Write(New Byte(15) {})
        Tag("LIST") : m_Out.Write(4 + 64 + 8 + strfSize) : Tag("strl")
        Tag("strh") : m_Out.Write(56) : Tag("vids") : Tag("DIB ") : m_Out.Write(0) : m_Out.Write(0) : m_Out.Write(0)
        m_Out.Write(1000) : m_Out.Write(CInt(fps * 1000)) : m_Out.Write(0)
        m_LengthPos = m_Out.BaseStream.Position
        m_Out.Write(0) : m_Out.Write(imageSize) : m_Out.Write(-1) : m_Out.Write(imageSize)
        m_Out.Write(CShort(0)) : m_Out.Write(CShort(0)) : m_Out.Write(CShort(w)) : m_Out.Write(CShort(h))
        Tag("strf") : m_Out.Write(strfSize)
        m_Out.Write(40) : m_Out.Write(w) : m_Out.Write(h) : m_Out.Write(CShort(1)) : m_Out.Write(CShort(m_Bits))
        m_Out.Write(0) : m_Out.Write(imageSize) : m_Out.Write(0) : m_Out.Write(0) : m_Out.Write(If(mono, 256, 0)) : m_Out.Write(0)
        If mono Then
            For i = 0 To 255
                m_Out.Write(New Byte() {CByte(i), CByte(i), CByte(i), 0})
            Next
        End If
        Tag("LIST") : m_MoviSizePos = m_Out.BaseStream.Position : m_Out.Write(0) : Tag("movi")
    End Sub

    Private Sub Tag(fourCC As String)
        m_Out.Write(Text.Encoding.ASCII.GetBytes(fourCC))
    End Sub

    ''' <summary>Adds one frame given as top-down BGR bytes (grey files keep one channel).</summary>
    Public Sub WriteFrame(bgr As Byte())
        Dim data(m_Stride * m_Height - 1) As Byte
        For y = 0 To m_Height - 1
            Dim src = (m_Height - 1 - y) * m_Width * 3
            For x = 0 To m_Width - 1
                If m_Bits = 8 Then
                    data(y * m_Stride + x) = bgr(src + 3 * x)
                Else
                    Array.Copy(bgr, src + 3 * x, data, y * m_Stride + 3 * x, 3)
                End If
            Next
        Next
        m_Index.Add(CInt(m_Out.BaseStream.Position - m_MoviSizePos - 4))
        Tag("00db") : m_Out.Write(data.Length) : m_Out.Write(data)
    End Sub

    Public Sub Close()
        Dim moviEnd = m_Out.BaseStream.Position
        Tag("idx1") : m_Out.Write(m_Index.Count * 16)
        For Each offset In m_Index
            Tag("00db") : m_Out.Write(&H10) : m_Out.Write(offset) : m_Out.Write(m_Stride * m_Height)
        Next
        Dim fileEnd = m_Out.BaseStream.Position
        For Each patch In {({4L, fileEnd - 8}), ({m_FramesPos, m_Index.Count}), ({m_LengthPos, m_Index.Count}), ({m_MoviSizePos, moviEnd - m_MoviSizePos - 4})}
            m_Out.BaseStream.Position = patch(0)
            m_Out.Write(CInt(patch(1)))
        Next
        m_Out.Close()
    End Sub
End Class
