' Builds and tears down the monitor user control and holds its PTZ speed, drag flag, buffer-size
' limits and current image size and pixel format.
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Threading.Thread
Imports Emgu.CV.Structure

Partial Public Class CtlMonitor
    Inherits System.Windows.Forms.UserControl

    ' PTZ 操作速度 
    Private m_PTZSpeed As Integer = 1
    Private m_IsDragging As Boolean = False
    ' 实时数据回调指针.
    ' 通道绘图回调

    ' 通道解码回调
    ' 解码库绘图回调

    Dim m_PicHInfoLenMax As Integer = 1000000000
    Dim m_BufSizeForDriver As Integer = 3000000
    ''' <summary>
    ''' Width and height start at zero, meaning no image size is known yet.
    ''' </summary>
    Dim m_nCurWidth As UInteger = 0
    Dim m_nCurHeight As UInteger = 0
    ''' <summary>
    ''' Pixel format defaults to 8-bit mono.
    ''' </summary>
    Dim m_emPixelType As ClsMvCamCtrl.MvGvspPixelType = ClsMvCamCtrl.MvGvspPixelType.PixelType_Gvsp_Mono8

    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only on an explicit Dispose call, not from
            ' finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally so base cleanup still happens if disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
