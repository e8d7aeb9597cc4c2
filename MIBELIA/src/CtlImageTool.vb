' A Windows Forms control that runs Emgu.CV (OpenCV) operations on the images chosen in
' CtlImages1. Stitching, which two handlers start, and the side-by-side merge both show their
' result in m_PreviewImage. That control is created and added on first use, has its previous image
' disposed on each reuse, and is laid over CtlImages1 until Escape hides it. Other handlers
' measure a stereo distance from two selected images, undistort one fixed file, or binarize one
' image. Results and intermediate files go under Temp\CV below the startup path.
Imports System.Diagnostics.Eventing
Imports Emgu.CV
Imports Emgu.CV.CvEnum
Imports Emgu.CV.Cuda
Imports Emgu.CV.Line2D
Imports Emgu.CV.Stitching
Imports Emgu.CV.Structure
Imports Emgu.CV.Util
Imports MireRen.ModAppCtl
Imports NorneTia.ModUtility

Public Class CtlImageTool
    ''' <summary>
    ''' WithEvents lets the KeyDown handler below attach. The field stays Nothing until a stitch or
    ''' merge first creates the control.
    ''' </summary>
    Private WithEvents m_PreviewImage As CtlImage

    Private Sub BtnStitch_Click(sender As Object, e As EventArgs) Handles BtnStitch.Click
        StitchSelectedImages()
    End Sub

    ''' <summary>
    ''' Escape only hides the preview. The control stays in Controls, and the next stitch or merge
    ''' reuses it.
    ''' </summary>
    Private Sub m_PreviewImage_KeyDown(sender As Object, e As KeyEventArgs) Handles m_PreviewImage.KeyDown
        If e.KeyCode = Keys.Escape Then
            m_PreviewImage.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The index from the event is ignored; the current selection alone decides what is stitched.
    ''' </summary>
    Private Sub CtlImages1_StitchButtonClickEvent(index As Integer) Handles CtlImages1.StitchButtonClickEvent
        StitchSelectedImages()
    End Sub

    ''' <summary>
    ''' Reads every selected file from disk in selection order, stitches the images in Panorama
    ''' mode, saves the result as TEST.jpg and opens that file in the preview. The stopwatch is
    ''' stopped before saving, so the reported time covers loading and stitching only.
    ''' </summary>
    Private Sub StitchSelectedImages()
        If CtlImages1.SelectedImages.Count > 1 Then
            Dim myStopwatch As New Stopwatch()
            myStopwatch.Start()
            '将提取到ctlimages中的图片输入给全景拼接函数
            Dim index As Integer = 0
            ' Both arrays hold one slot per selected image; with three images selected, index runs
            ' from 0 to 2.
            Dim bgrImages(CtlImages1.SelectedImages.Count - 1) As Image(Of Bgr, Byte)
            Dim mats(CtlImages1.SelectedImages.Count - 1) As Mat
            For Each item As CtlImage In CtlImages1.SelectedImages
                bgrImages(index) = New Image(Of Bgr, Byte)(item.FileName)
                mats(index) = bgrImages(index).Mat
                index += 1
            Next
            Dim myStitcher As New Stitcher(Stitcher.Mode.Panorama)
            Dim result As Mat = New Mat()
            Dim status As Stitcher.Status
            ' If stitching throws or gives a status other than Ok, the message or status is shown
            ' and nothing is stitched.
            Try
                status = myStitcher.Stitch(New VectorOfMat(mats), result)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                Return
            End Try
            If status <> Stitcher.Status.Ok Then
                MessageBox.Show(status.ToString())
                Return
            End If
            ' Before first use m_PreviewImage is Nothing, so Contains is false and the control is
            ' created and added once. Later calls only dispose the image it held before.
            If Me.Controls.Contains(m_PreviewImage) Then
                If m_PreviewImage.Image IsNot Nothing Then m_PreviewImage.Image.Dispose()
            Else
                m_PreviewImage = New CtlImage : Me.Controls.Add(m_PreviewImage)
            End If
            myStopwatch.Stop()
            SysMsgBox("拼接完成!耗时:" & myStopwatch.ElapsedMilliseconds & " ms", MsgBoxStyle.OkOnly, G_MSG_TITLE)

            ' Any exception while saving or showing the result ends the method without a message.
            Try
                If Not ExistsDirectory(Application.StartupPath & "\Temp\CV") Then CreateDirectory(Application.StartupPath & "\Temp\CV")
                result.Save(Application.StartupPath & "\Temp\CV\TEST.jpg")
                ' The result is disposed once saved, and the preview loads the saved file instead.
                result.Dispose()
                ' The preview copies the size and location of CtlImages1 and is brought to front
                ' so it covers the list. Focus lets Escape reach its KeyDown handler.
                m_PreviewImage.Size = CtlImages1.Size
                m_PreviewImage.Location = CtlImages1.Location
                m_PreviewImage.Visible = True
                m_PreviewImage.BringToFront()
                m_PreviewImage.Focus()
                m_PreviewImage.OpenFile(Application.StartupPath & "\Temp\CV\TEST.jpg")
            Catch ex As Exception

            End Try
        Else
            MireRen.ModAppCtl.SysMsgBox("需要2张以上的图片才能拼接!", MsgBoxStyle.OkOnly, G_MSG_TITLE)
        End If
    End Sub

    ''' <summary>
    ''' Only the first two selected images are used, and any further ones are ignored.
    ''' </summary>
    Private Sub BtnRanging_Click(sender As Object, e As EventArgs) Handles BtnRanging.Click
        If CtlImages1.SelectedImages.Count < 2 Then
            SysMsgBox("需要2张图片才能测距!", MsgBoxStyle.OkOnly, G_MSG_TITLE)
            Return
        End If
        ' 从文件中读取左、右两幅图像
        Dim leftImage = CvInvoke.Imread(CtlImages1.SelectedImages(0).FileName, ImreadModes.Grayscale)
        Dim rightImage = CvInvoke.Imread(CtlImages1.SelectedImages(1).FileName, ImreadModes.Grayscale)

        ' 创建StereoSGBM对象进行立体匹配
        Dim matcher As New StereoSGBM(0, 128, 11, 121, 352, 1, 63, 10, 200, 2)
        ' 计算视差图像
        Dim dispMap As New Mat()
        ' The first selected image is the left view and the second the right.
        matcher.Compute(leftImage, rightImage, dispMap)

        ' 根据已知的摄像头参数计算距离
        Dim focalLength As Double = 0.1 ' 镜头焦距，这里假设为0.1米
        Dim baselineDistance As Double = 0.05 ' 两个摄像头之间的基线距离，这里假设为0.05米
        ' Distance is focal length times baseline over the disparity at pixel (100, 100), so the
        ' disparity map must be at least 101 by 101. The matcher stores disparities times 16, so a
        ' stored 16 is one pixel: 0.1 * 0.05 / 1 = 0.005.
        Dim distance As Double = (focalLength * baselineDistance) / (dispMap.GetData(True)(100, 100) / 16) ' 这里使用了视差图像在位置(100, 100)的像素值作为计算距离的依据

        ' 输出距离
        Console.WriteLine("Distance: " & distance & " meters")
        SysMsgBox("distance:" & distance, MsgBoxStyle.OkOnly, G_MSG_TITLE)
        ' Opens an OpenCV window, and WaitKey(0) blocks this handler until a key is pressed in it.
        CvInvoke.Imshow("Disparity Map", dispMap)
        CvInvoke.WaitKey(0)
    End Sub

    ''' <summary>
    ''' Places the cropped images of the first two selected items side by side, the first on the
    ''' left. The canvas width is the sum of their widths and its height is the taller of the two;
    ''' for example, 400x300 and 500x200 give 900x300.
    ''' </summary>
    Private Sub BtnStitchNormal_Click(sender As Object, e As EventArgs) Handles BtnStitchNormal.Click
        If CtlImages1.SelectedImages.Count < 2 Then
            SysMsgBox("需要2张以上的图片才能拼接!", MsgBoxStyle.OkOnly, G_MSG_TITLE)
            Return
        End If
        Dim maxHeight As Integer = Math.Max(CtlImages1.SelectedImages(0).CroppedImage.Height, CtlImages1.SelectedImages(1).CroppedImage.Height)
        Dim totalWidth As Integer = CtlImages1.SelectedImages(0).CroppedImage.Width + CtlImages1.SelectedImages(1).CroppedImage.Width
        Dim Image1 = New Bitmap(CtlImages1.SelectedImages(0).CroppedImage).ToImage(Of Bgr, Byte)()
        Dim Image2 = New Bitmap(CtlImages1.SelectedImages(1).CroppedImage).ToImage(Of Bgr, Byte)()

        Dim mergedImage As New Image(Of Bgr, Byte)(totalWidth, maxHeight)

        ' Copy pixel values from the first image to the merged image
        Image1.CopyTo(mergedImage.GetSubRect(New Rectangle(0, 0, Image1.Width, Image1.Height)))

        ' Copy pixel values from the second image to the merged image
        Image2.CopyTo(mergedImage.GetSubRect(New Rectangle(Image1.Width, 0, Image2.Width, Image2.Height)))

        ' These files are only written out; the preview below takes the merged bitmap from memory,
        ' not from disk.
        If Not ExistsDirectory(Application.StartupPath & "\Temp\CV") Then CreateDirectory(Application.StartupPath & "\Temp\CV")
        Image1.Save(Application.StartupPath & "\Temp\CV\img1.jpg")
        Image2.Save(Application.StartupPath & "\Temp\CV\img2.jpg")
        mergedImage.Save(Application.StartupPath & "\Temp\CV\mergedImage.jpg")

        If Me.Controls.Contains(m_PreviewImage) Then
            If m_PreviewImage.Image IsNot Nothing Then
                m_PreviewImage.Image.Dispose()
            End If
        Else
            m_PreviewImage = New CtlImage()
            Me.Controls.Add(m_PreviewImage)
        End If

        Try
            m_PreviewImage.Size = CtlImages1.Size
            m_PreviewImage.Location = CtlImages1.Location
            m_PreviewImage.Visible = True
            m_PreviewImage.BringToFront()
            m_PreviewImage.Focus()
            m_PreviewImage.Image = mergedImage.ToBitmap
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Undistorts the fixed file Temp\FISHEYE\img1.jpg using a hard-coded camera matrix and four
    ''' distortion coefficients. The original goes into the first slot of CtlImages1 and the result
    ''' into the second, so at least two images must already be present.
    ''' </summary>
    Public Sub ConvertPanoramaToFlat()
        ' 设置内部参数矩阵（摄像头内参）
        Dim cameraMatrix As New Matrix(Of Double)(3, 3)
        cameraMatrix(0, 0) = 190 ' fx
        cameraMatrix(1, 1) = 190 ' fy
        cameraMatrix(0, 2) = 190 ' cx
        cameraMatrix(1, 2) = 240 ' cy
        cameraMatrix(2, 2) = 1

        ' 设置畸变系数矩阵
        Dim distCoeffs As New Matrix(Of Double)(4, 1)
        distCoeffs(0, 0) = 0.1 ' k1
        distCoeffs(1, 0) = 0.2 ' k2
        distCoeffs(2, 0) = 0.3 ' p1
        distCoeffs(3, 0) = 0.4 ' p2

        Dim SourceImage As New Mat(Application.StartupPath & "\Temp\FISHEYE\img1.jpg", ImreadModes.Color)
        Dim flatImage As New Mat()
        CvInvoke.Undistort(SourceImage, flatImage, cameraMatrix, distCoeffs)
        CtlImages1.Images(0).Image = SourceImage.ToBitmap()
        CtlImages1.Images(1).Image = flatImage.ToBitmap()
        CvInvoke.WaitKey(0)

        SourceImage.Dispose()
        flatImage.Dispose()
        CvInvoke.DestroyAllWindows()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ConvertPanoramaToFlat()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ProcessImage()

    End Sub
    ''' <summary>
    ''' Converts the first selected file to grayscale and binarizes it. The result replaces
    ''' Images(0), which is not necessarily the selected image.
    ''' </summary>
    Private Sub ProcessImage()
        If CtlImages1.SelectedImages.Count < 1 Then
            SysMsgBox("需要选择1张图片!", MsgBoxStyle.OkOnly, G_MSG_TITLE)
            Return
        End If
        ' 读取图像
        Dim ImageSource As New Image(Of Bgr, Byte)(CtlImages1.SelectedImages(0).FileName)
        '输入一个灰度图像
        Dim processedImage As Image(Of Gray, Byte) = ImageSource.Convert(Of Gray, Byte)()
        ' Source and destination are the same image, so it is thresholded in place. Pixels above
        ' 155 become 255 and the rest 0: a gray value of 156 becomes 255, while 155 becomes 0.
        CvInvoke.Threshold(processedImage, processedImage, 155, 255, CvEnum.ThresholdType.Binary)
        CtlImages1.Images(0).Image = processedImage.ToBitmap
    End Sub

End Class
