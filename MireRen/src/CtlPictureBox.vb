' Plays a video source inside a PictureBox: OpenUrl opens an OpenCvSharp capture and starts a 30
' ms timer, each tick decodes one frame into a new bitmap, and StopPlay stops the timer and
' releases the capture.
Imports System.Drawing.Drawing2D
Imports System.Web.UI
Imports OpenCvSharp
Imports OpenCvSharp.Extensions

Public Class CtlPictureBox
    Inherits PictureBox

    WithEvents m_Tmr As Timer
    Dim m_Cap As VideoCapture

    Public Sub New()
        ' Double buffering with user painting keeps the frequent image swaps from flickering.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
    End Sub

    Private Sub m_Tmr_Tick(sender As Object, e As EventArgs) Handles m_Tmr.Tick
        Dim frame = New Mat()
        If (m_Cap.Read(frame)) Then
            ' The old bitmap is disposed only after the new one is assigned, so the control never
            ' paints a disposed image.
            Dim oldImage = Me.Image
            Me.Image = frame.ToBitmap
            If Not oldImage Is Nothing Then oldImage.Dispose()
        End If
        ' The native frame is released on every tick, even when Read fails.
        frame.Release()
    End Sub

    Public Function OpenUrl(ByVal url As String) As Boolean

        Try
            ' Any earlier timer and capture are torn down first, so reopening leaves no second
            ' timer reading a released capture.
            If Not m_Tmr Is Nothing Then m_Tmr.Dispose()
            If Not m_Cap Is Nothing Then m_Cap.Release()
            m_Cap = New VideoCapture(url, VideoCaptureAPIs.ANY)
            m_Tmr = New Timer()
            m_Tmr.Interval = 30 '设置计时器的定时间隔为30ms
            m_Tmr.Start() '启动计时器
        Catch ex As Exception
            ' Any exception while opening or starting the timer is reported as False.
            Return False
        End Try
        Return True
    End Function

    Public Function StopPlay() As Boolean
        Try
            If Not m_Tmr Is Nothing Then m_Tmr.Stop()
            If Not m_Cap Is Nothing Then m_Cap.Release()
        Catch ex As Exception

        End Try
        Return True
    End Function
End Class
