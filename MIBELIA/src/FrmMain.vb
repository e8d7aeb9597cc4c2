' Holds the state of the main window form: display mode, full-screen state, background workers, a
' serial port, GPS, logs, a TCP client and two plan-action maps. The constructor builds the
' designer controls.
Imports System.ComponentModel
Imports System.IO.Ports
Imports MireRen
Imports GSLang.clsLang
Imports NorsaLia
Imports NorneTia
Imports SysAid
Imports SysAid.ClsAid.ClsAidInfo.AidAvcodDevInfo
Imports Application = System.Windows.Forms.Application

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    Private m_CurrentDispMode As CtlMenus.ButtonClickEnum
    Private m_IsFullScreen As Boolean
    Private m_FullScreenControl As UserControl
    Private m_ShowMsgTimes As Integer
    Private m_LogTimeInterval As Integer
    Private m_LastFormBorderStyle As FormBorderStyle
    Private m_LastFormWindowState As FormWindowState
    ''' <summary>
    ''' WithEvents lets Handles clauses in this class bind to this worker's events, and assigning a
    ''' new instance moves those bindings to it.
    ''' </summary>
    Private WithEvents m_BwStoPlan As BackgroundWorker
    ''' <summary>
    ''' Both maps share the key and value types, so any code that fills them must keep straight
    ''' which map it writes.
    ''' </summary>
    Private m_StoPlanActions0 As Dictionary(Of Integer, ClsPlanActions.PlanActionInfo)
    Private m_StoPlanActions1 As Dictionary(Of Integer, ClsPlanActions.PlanActionInfo)
    Private WithEvents m_Aid As ClsAid
    Private m_AidInfos As Dictionary(Of String, ClsAid.ClsAidInfo)
    Private m_SerialPort1 As SerialPort
    Private m_GPS As ClsGPS
    Private m_OSDLog As ClsLog
    Private m_GPSLog As ClsLog
    Private WithEvents m_BWGPS As BackgroundWorker
    Private WithEvents m_BWNetwork As BackgroundWorker
    Private m_PerformAutoPreview As Integer
    Private WithEvents m_BWAid As BackgroundWorker
    ''' <summary>
    ''' Each queued item is an untyped Object array, so the code that adds and the code that reads
    ''' items must agree on element order and types.
    ''' </summary>
    Private m_QueAid As Queue(Of Object())
    Private WithEvents m_Tcp As ClsTcpClient
    Private m_CPUBusyThreshold As Single
    Private m_CheckCopyright As Boolean
    Private m_MouseDownPoint As Point
    ''' <summary>The device configuration page of the main area, made on its first use.</summary>
    Private WithEvents m_CtlDeviceConfig As CtlDeviceConfig
    Private m_TpDeviceConfig As TabPage

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CtlStoragePlan1 As CtlStoragePlan
    Friend WithEvents BtnHideMenu As Button
    Friend WithEvents TsslblGPS As ToolStripStatusLabel
    Friend WithEvents ScLocalPlayBack As SplitContainer

    ''' <summary>
    ''' InitializeComponent creates the designer-declared controls, so code using them, such as
    ''' CtlStoragePlan1, must run after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
