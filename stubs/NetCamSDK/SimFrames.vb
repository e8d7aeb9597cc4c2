' Stand-in for the pictures of the network cameras behind the vendor's SDKs (HCNetSDK, PlayCtrl): frames
' are generated from the simulated device (a scene that follows pan/tilt/zoom, the device name, channel,
' device time, head position and OSD strings), painted into the program's windows, and carried in a
' simple stream/record format of our own (not MP4) that the PlayCtrl stand-in plays back:
'   header (40 bytes): "NCSV", UInt16 version, UInt16 width, UInt16 height, UInt16 fps, Int64 start
'                      (Unix ms), 20 bytes zero
'   packet:            "NCSF", UInt32 frame number, Int64 time (ms from start), UInt32 length, JPEG bytes
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO

Friend Module SimFrames
    Friend Const HeaderSize As Integer = 40
    Friend Const PacketHeadSize As Integer = 20
    Private ReadOnly HeaderMagic As Byte() = Text.Encoding.ASCII.GetBytes("NCSV")
    Private ReadOnly PacketMagic As Byte() = Text.Encoding.ASCII.GetBytes("NCSF")

#Region "Rendering"
    ''' <summary>Picture size of a stream: 0 = main, 1 = sub (half), 2 and up = third (quarter).</summary>
    Friend Function StreamSize(dev As SimDevice, streamType As Integer) As Size
        Dim w As Integer = dev.Int("width", 640), h As Integer = dev.Int("height", 360)
        Dim div As Integer = If(streamType <= 0, 1, If(streamType = 1, 2, 4))
        Return New Size(Math.Max(64, w \ div), Math.Max(36, h \ div))
    End Function

    ''' <summary>One frame of the device's view on a channel, as the camera would encode it now.</summary>
    Friend Function Render(dev As SimDevice, channel As Integer, size As Size) As Bitmap
        dev.UpdateHead()
        Dim w As Integer = size.Width, h As Integer = size.Height
        Dim bmp As New Bitmap(w, h, PixelFormat.Format24bppRgb)
        Using g As Graphics = Graphics.FromImage(bmp)
            Dim angle As Integer
            SyncLock SimDevices.Lock
                If dev.Int("corridor") = 1 Then angle = dev.Int("rotate")
            End SyncLock
            If angle <> 0 Then
                g.TranslateTransform(w / 2.0F, h / 2.0F)
                g.RotateTransform(angle)
                g.TranslateTransform(-w / 2.0F, -h / 2.0F)
            End If
            Dim fov As Double = 60.0 / dev.Zoom                 ' horizontal field of view in degrees
            Dim pxPerDeg As Double = w / fov
            Dim horizon As Single = CSng(h / 2 - dev.Tilt * pxPerDeg)      ' looking down (tilt > 0) raises the horizon
            Dim hue As Integer = (channel * 47) Mod 60
            Using sky As New LinearGradientBrush(New Rectangle(-w, -h, 3 * w, 3 * h), Color.FromArgb(40 + hue, 110, 190), Color.FromArgb(170, 210, 240), LinearGradientMode.Vertical)
                g.FillRectangle(sky, -w, -h, 3 * w, 3 * h)
            End Using
            Using ground As New SolidBrush(Color.FromArgb(60, 110 + hue, 50))
                g.FillRectangle(ground, -w, horizon, 3 * w, 3 * h)
            End Using
            Using f As New Font(FontFamily.GenericSansSerif, Math.Max(7, h / 36.0F)), pole As New SolidBrush(Color.FromArgb(90, 70, 50))
                For a As Integer = 0 To 345 Step 15                  ' a pole every 15 degrees around the head
                    Dim d As Double = ((a - dev.Pan + 540) Mod 360) - 180
                    If Math.Abs(d) > fov Then Continue For
                    Dim x As Single = CSng(w / 2 + d * pxPerDeg)
                    Dim pw As Single = CSng(Math.Max(2, pxPerDeg * 1.2))
                    g.FillRectangle(pole, x - pw / 2, horizon - CSng(pxPerDeg * 8), pw, CSng(pxPerDeg * 8))
                    g.DrawString(a & "°", f, Brushes.White, x - pw, horizon + 2)
                Next
            End Using
            g.ResetTransform()
            If dev.Iris <> 0 Then
                Using shade As New SolidBrush(Color.FromArgb(CInt(Math.Min(200, Math.Abs(dev.Iris) * 30)), If(dev.Iris > 0, Color.White, Color.Black)))
                    g.FillRectangle(shade, 0, 0, w, h)
                End Using
            End If
            Dim lines As String() = {dev.Name & "  CH" & channel,
                                     Format(dev.DeviceTime, "yyyy-MM-dd HH:mm:ss"),
                                     String.Format(Globalization.CultureInfo.InvariantCulture, "P {0:0.0}  T {1:0.0}  Z {2:0.0}x  F {3:0.0}", dev.Pan, dev.Tilt, dev.Zoom, dev.Focus)}
            Using f As New Font(FontFamily.GenericSansSerif, Math.Max(7, h / 24.0F), FontStyle.Bold)
                For i As Integer = 0 To lines.Length - 1
                    g.DrawString(lines(i), f, Brushes.Black, 9, 9 + i * f.Height)
                    g.DrawString(lines(i), f, Brushes.Yellow, 8, 8 + i * f.Height)
                Next
                SyncLock SimDevices.Lock                         ' OSD strings, placed on the 704 x 576 grid of the SDK
                    For Each e As Xml.XmlElement In dev.Node.GetElementsByTagName("osd")
                        If e.GetAttribute("show") = "1" AndAlso e.GetAttribute("channel") = CStr(channel) Then
                            Dim x As Single = CSng(Val(e.GetAttribute("x")) * w / 704), y As Single = CSng(Val(e.GetAttribute("y")) * h / 576)
                            g.DrawString(e.InnerText, f, Brushes.White, x, y)
                        End If
                    Next
                End SyncLock
            End Using
        End Using
        Return bmp
    End Function

    ''' <summary>Client-side colour adjustment (brightness, contrast, saturation, hue: 1..10, 5 = unchanged).</summary>
    Friend Function EffectAttributes(b As Integer, c As Integer, s As Integer, hue As Integer) As ImageAttributes
        If b = 5 AndAlso c = 5 AndAlso s = 5 AndAlso hue = 5 Then Return Nothing
        Dim con As Single = 1 + (c - 5) * 0.15F, off As Single = (b - 5) * 0.07F + 0.5F * (1 - con)
        Dim sat As Single = Math.Max(0, 1 + (s - 5) * 0.2F)
        Dim lr As Single = 0.3086F, lg As Single = 0.6094F, lb As Single = 0.082F
        Dim m(4, 4) As Single
        Dim sm As Single(,) = {{lr * (1 - sat) + sat, lr * (1 - sat), lr * (1 - sat)},
                               {lg * (1 - sat), lg * (1 - sat) + sat, lg * (1 - sat)},
                               {lb * (1 - sat), lb * (1 - sat), lb * (1 - sat) + sat}}
        Dim a As Double = (hue - 5) * 18 * Math.PI / 180, cosA As Single = CSng(Math.Cos(a)), sinA As Single = CSng(Math.Sin(a))
        Dim k As Single = CSng(1 / 3.0), q As Single = CSng(Math.Sqrt(k))
        Dim hm As Single(,) = {{cosA + (1 - cosA) * k, k * (1 - cosA) + q * sinA, k * (1 - cosA) - q * sinA},
                               {k * (1 - cosA) - q * sinA, cosA + k * (1 - cosA), k * (1 - cosA) + q * sinA},
                               {k * (1 - cosA) + q * sinA, k * (1 - cosA) - q * sinA, cosA + k * (1 - cosA)}}
        For i As Integer = 0 To 2
            For j As Integer = 0 To 2
                Dim v As Single = 0
                For n As Integer = 0 To 2
                    v += sm(i, n) * hm(n, j)
                Next
                m(i, j) = v * con
            Next
            m(4, i) = off
        Next
        m(3, 3) = 1 : m(4, 4) = 1
        Dim jagged As Single()() = Enumerable.Range(0, 5).Select(Function(r) Enumerable.Range(0, 5).Select(Function(col) m(r, col)).ToArray()).ToArray()
        Dim ia As New ImageAttributes()
        ia.SetColorMatrix(New ColorMatrix(jagged))
        Return ia
    End Function
#End Region

#Region "Image files"
    Friend Function EncodeJpeg(bmp As Bitmap, quality As Integer) As Byte()
        Using ms As New MemoryStream()
            Dim codec As ImageCodecInfo = ImageCodecInfo.GetImageEncoders().First(Function(ci) ci.FormatID = ImageFormat.Jpeg.Guid)
            Using ps As New EncoderParameters(1)
                ps.Param(0) = New EncoderParameter(Encoder.Quality, CLng(Math.Max(1, Math.Min(100, quality))))
                bmp.Save(ms, codec, ps)
            End Using
            Return ms.ToArray()
        End Using
    End Function

    Friend Function EncodeBmp(bmp As Bitmap) As Byte()
        Using ms As New MemoryStream()
            bmp.Save(ms, ImageFormat.Bmp)
            Return ms.ToArray()
        End Using
    End Function

    Friend Function Decode(data As Byte()) As Bitmap
        Using ms As New MemoryStream(data), img As Image = Image.FromStream(ms)
            Return New Bitmap(img)
        End Using
    End Function

    ''' <summary>Writes bytes to a file; False when the file cannot be created.</summary>
    Friend Function WriteFile(fileName As String, data As Byte()) As Boolean
        Try
            File.WriteAllBytes(LocalPath(fileName), data)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "Stream format"
    Friend Function MakeHeader(size As Size, fps As Integer, start As Date) As Byte()
        Dim b(HeaderSize - 1) As Byte
        HeaderMagic.CopyTo(b, 0)
        BitConverter.GetBytes(CUShort(1)).CopyTo(b, 4)
        BitConverter.GetBytes(CUShort(size.Width)).CopyTo(b, 6)
        BitConverter.GetBytes(CUShort(size.Height)).CopyTo(b, 8)
        BitConverter.GetBytes(CUShort(fps)).CopyTo(b, 10)
        BitConverter.GetBytes(New DateTimeOffset(start).ToUnixTimeMilliseconds()).CopyTo(b, 12)
        Return b
    End Function

    Friend Function IsHeader(b As Byte(), offset As Integer, count As Integer) As Boolean
        Return count >= HeaderSize AndAlso b.Skip(offset).Take(4).SequenceEqual(HeaderMagic)
    End Function

    Friend Function HeaderFps(b As Byte(), offset As Integer) As Integer
        Return Math.Max(1, CInt(BitConverter.ToUInt16(b, offset + 10)))
    End Function

    Friend Function MakePacket(frameNo As UInteger, timeMs As Long, jpeg As Byte()) As Byte()
        Dim b(PacketHeadSize + jpeg.Length - 1) As Byte
        PacketMagic.CopyTo(b, 0)
        BitConverter.GetBytes(frameNo).CopyTo(b, 4)
        BitConverter.GetBytes(timeMs).CopyTo(b, 8)
        BitConverter.GetBytes(CUInt(jpeg.Length)).CopyTo(b, 16)
        jpeg.CopyTo(b, PacketHeadSize)
        Return b
    End Function

    ''' <summary>Length of the whole packet starting at offset, 0 when incomplete, -1 when not a packet.</summary>
    Friend Function PacketLength(b As Byte(), offset As Integer, count As Integer) As Integer
        If count < PacketHeadSize Then Return 0
        If Not b.Skip(offset).Take(4).SequenceEqual(PacketMagic) Then Return -1
        Dim n As Integer = PacketHeadSize + CInt(BitConverter.ToUInt32(b, offset + 16))
        Return If(count >= n, n, 0)
    End Function
#End Region

#Region "Windows"
    Private ReadOnly m_Pending As New HashSet(Of IntPtr)

    ''' <summary>
    ''' Paints a frame (the caller hands over ownership) stretched over the window. A window of this
    ''' process is painted on its own thread; while one paint waits there, newer frames are dropped.
    ''' </summary>
    Friend Sub Paint(hWnd As IntPtr, frame As Bitmap, effect As ImageAttributes)
        If hWnd = IntPtr.Zero OrElse frame Is Nothing Then Return
        Dim ctl As Control = Control.FromHandle(hWnd)
        Try
            If ctl IsNot Nothing Then
                SyncLock m_Pending
                    If ctl.IsDisposed OrElse Not ctl.IsHandleCreated OrElse Not m_Pending.Add(hWnd) Then frame.Dispose() : Return
                End SyncLock
                ctl.BeginInvoke(New Action(Sub()
                                               Try
                                                   Using g As Graphics = ctl.CreateGraphics()
                                                       Draw(g, ctl.ClientRectangle, frame, effect)
                                                   End Using
                                               Catch ex As Exception
                                               Finally
                                                   frame.Dispose()
                                                   SyncLock m_Pending
                                                       m_Pending.Remove(hWnd)
                                                   End SyncLock
                                               End Try
                                           End Sub))
            Else
                Using g As Graphics = Graphics.FromHwnd(hWnd)
                    Draw(g, Rectangle.Round(g.VisibleClipBounds), frame, effect)
                End Using
                frame.Dispose()
            End If
        Catch ex As Exception
            SyncLock m_Pending
                m_Pending.Remove(hWnd)
            End SyncLock
        End Try
    End Sub

    Private Sub Draw(g As Graphics, area As Rectangle, frame As Bitmap, effect As ImageAttributes)
        If area.Width <= 0 OrElse area.Height <= 0 Then Return
        If effect Is Nothing Then
            g.DrawImage(frame, area)
        Else
            g.DrawImage(frame, area, 0, 0, frame.Width, frame.Height, GraphicsUnit.Pixel, effect)
        End If
    End Sub

    ''' <summary>Lets the window repaint its own background once nothing is played into it any more.</summary>
    Friend Sub Clear(hWnd As IntPtr)
        Dim ctl As Control = Control.FromHandle(hWnd)
        If ctl IsNot Nothing AndAlso ctl.IsHandleCreated AndAlso Not ctl.IsDisposed Then
            Try
                ctl.BeginInvoke(New Action(Sub() ctl.Invalidate()))
            Catch ex As InvalidOperationException
            End Try
        End If
    End Sub
#End Region
End Module
