' Declares the state of a Windows Forms user control: its child panels, labels, buttons, menu
' items and timers, plus the settings, handles, buffers and counters that the class's methods read
' and write. Controls, timers and workers declared WithEvents can have their events bound through
' Handles clauses. Background workers, a System.Timers timer and a dedicated thread sit beside
' plain fields, so state here can be touched from more than one thread. The concurrent queue and
' the reader–writer lock are the members built for that access. Grouping comments mark which
' fields belong to recording, picture saving, delayed preview, display and device counters.
Imports System
Imports System.Collections.Concurrent
Imports System.Runtime.InteropServices
Imports System.Timers
Imports System.IO
Imports System.Threading
Imports Emgu.CV
Imports Emgu.CV.CvEnum
Imports Emgu.CV.Structure
Imports System.ComponentModel

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CtlMonitor
    Inherits System.Windows.Forms.UserControl

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring these menu items WithEvents lets their Click handlers bind through Handles clauses
    ''' instead of explicit AddHandler calls.
    ''' </summary>
    Friend WithEvents TsmiPictureSelected As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsmiRecordSelected As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsmiRecordSaveAsSelected As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsmiStopRecordSelected As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsmiCloseSelected As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PlPicN As System.Windows.Forms.Panel
    Friend WithEvents LblPicN As System.Windows.Forms.Label
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handler may update controls
    ''' directly, unlike the System.Timers timer m_TmrOSDInfo.
    ''' </summary>
    Friend WithEvents TmrSavePicture As System.Windows.Forms.Timer
    Friend WithEvents TsmiPicN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsmiPicNSelected As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsmiPicNAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PlICamInfo As System.Windows.Forms.Panel
    Friend WithEvents LblICamCapturedVal As System.Windows.Forms.Label
    Friend WithEvents LblICamCaptured As System.Windows.Forms.Label
    Friend WithEvents PlICamInfoExtend As System.Windows.Forms.Panel
    Friend WithEvents LblICamDiscarded As System.Windows.Forms.Label
    Friend WithEvents LblICamProcessed As System.Windows.Forms.Label
    Friend WithEvents LblICamCacheUsage As System.Windows.Forms.Label
    Friend WithEvents LblICamDiscardedVal As System.Windows.Forms.Label
    Friend WithEvents LblICamProcessedVal As System.Windows.Forms.Label
    Friend WithEvents LblICamCacheUsageVal As System.Windows.Forms.Label
    Friend WithEvents LblICamInfoExtend As System.Windows.Forms.Label
    Friend WithEvents TmrPTZ As System.Windows.Forms.Timer
    Friend WithEvents PlPicH As System.Windows.Forms.Panel
    Friend WithEvents LblPicH As System.Windows.Forms.Label
    Friend WithEvents TsmiPicH As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PlPicHConfigUI As System.Windows.Forms.Panel
    Friend WithEvents CSTxtPicHFrameRate As MireRen.CtlScrollTextBox
    Friend WithEvents CSTxtPicHDuration As MireRen.CtlScrollTextBox
    Friend WithEvents CSTxtPicHCache As MireRen.CtlScrollTextBox
    Friend WithEvents BtnPicHCancel As System.Windows.Forms.Button
    Friend WithEvents BtnPicHOK As System.Windows.Forms.Button
    Friend WithEvents CSTxtPicHThread As MireRen.CtlScrollTextBox
    Friend WithEvents LblICamSavedVal As System.Windows.Forms.Label
    Friend WithEvents LblICamSaved As System.Windows.Forms.Label
    Friend WithEvents LblICamCapDurVal As System.Windows.Forms.Label
    Friend WithEvents LblICamCapDur As System.Windows.Forms.Label
    Friend WithEvents TmrPicDbl As System.Windows.Forms.Timer
    Friend WithEvents BtnICamInfoConfirm As System.Windows.Forms.Button
    Friend WithEvents LblMsg As System.Windows.Forms.Label

    Private m_ImgRecFlag As Image
    Private m_MonitorIndex As Integer
    Private m_IsRecording As Boolean
    Private m_IsPicNSaving As Boolean
    Private m_IsPicHSaving As Boolean
    Private m_IsICamSavePicHBIN As Boolean
    Private m_IsDelayPreviewing As Boolean
    Private m_IsMain As Boolean
    Private m_PlayerPort As Integer
    Private m_CountBackwards As Integer
    Private m_IsRecordSaveAs As Boolean
    Private m_RecordSaveName As String
    Private m_RecordSaveAsPath As String
    Private m_IsSelectedSaveAs As Boolean
    Private m_IsAllSaveAs As Boolean
    Private m_bSound As Boolean
    Private m_iTalkhandle As Integer
    Private m_DevInfo As ClsDBDevices.DBDeviceInfo
    Private m_PlayHandle As Integer 'Realplay handle
    Private m_RecHandle As Integer  'Realplay record handle
    Private m_StreamType As Integer 'Realplay StreamType 0-Main, 1-Sub, for H4 0-Main, 1-Time-lapse, 2-Sub
    Private m_Channel As Integer    'Onvif or realplay channel
    Private m_DelayTime As Integer  'H4 realplay delay time
    Private m_PTZCmd As CtlPTZ.PTZCmdEnum 'Command relating to PTZPresetSet
    Private m_HCUserID As Integer

    ''' <summary>
    ''' System.Timers.Timer raises Elapsed on a thread-pool thread unless SynchronizingObject is
    ''' set, so any handler that changes controls must marshal the call to the UI thread.
    ''' </summary>
    Private WithEvents m_TmrOSDInfo As System.Timers.Timer
    Private WithEvents m_CChkOSDDate As MireRen.CtlCheckBox
    Private m_CChkOSDTime As MireRen.CtlCheckBox
    ''' <summary>
    ''' The array form lets the OSD check boxes be handled in a loop; only the date box is declared
    ''' WithEvents, so only its events can bind through Handles.
    ''' </summary>
    Private m_CChkOSD As MireRen.CtlCheckBox()
    Private m_OSDMode As Integer

    '***** OSD Drag and Drop *****
    Private m_StartPoint As Point

    '***** Realplay monitor *****
    Private m_RealData As ClsHCNet.REALDATACALLBACK
    ''' <summary>
    ''' Keeping callback delegates in fields keeps them reachable for as long as the control lives;
    ''' a delegate handed to native code and held only by a local variable could be garbage
    ''' collected while native code still calls it.
    ''' </summary>
    Private m_RigisterDrawFun As ClsHCNet.DRAWFUN
    Private m_PlayDecCallBack As ClsPlayCtrl.DECCBFUN
    Private m_PlayRigisterDrawFun As ClsPlayCtrl.DRAWFUN '画中画叠加
    Private m_RealPlayDrawFun As ClsHCNet.DRAWFUN
    '***** Realplay record file *****
    Private m_Drivers As String()
    Private m_VideoFolder As String
    Private m_VideoFileName As String
    Private m_VideoFilePath As String
    Private m_VideoStartTime As DateTime
    Private m_VideoEndTime As DateTime
    Private m_RecordFolder As String
    Private m_VideoNameRulePrefix As String
    Private m_VideoNameRuleType As Integer
    ''' <summary>
    ''' Stopwatch measures on a monotonic clock, so the measured recording duration is unaffected by
    ''' changes to the system date or time.
    ''' </summary>
    Private m_SwVideo As Stopwatch      'Get recording duration
    '*****Full Screen and Show Buttons
    Private m_IsFullScreen As Boolean
    Private m_IsShowButton As Boolean
    '*****Show PicN and VM
    Private m_IsShowPicNValMore As Boolean
    '***** Record Time ******
    Private m_RecordTime As Integer
    '***** PicN *****
    Private m_PicNConfig As ClsICamCtrl.ICamPicNConfigStructure
    ''' <summary>
    ''' Holds picture info entries as a growable list, so the number of entries is not fixed in
    ''' advance.
    ''' </summary>
    Private m_PicInfoLst As List(Of ClsPictures.PictureInfoStructure)
    Private m_SavePicNRequest As Boolean
    Private m_SavePicNNameRulePrefix As String
    Private m_SavePicNNameRuleType As Integer
    '***** PicH *****
    Private m_PicHFrameRate As Integer
    Private m_PicHCache As Integer
    Private m_PicHDuration As Integer
    Private m_PicHThread As Integer
    Private m_PicHInfoLen As Integer                                'PicH info length when actual grab frame happens
    Private m_PicHInfoBytes As Byte()                               'Stores PicH info in bytes
    Private m_PicHInfoLst As List(Of ClsPictures.PictureInfoStructure) 'Stores PicH info structure, need sort and fill in OSD text, date and time of the frame when actual grab frame happens
    '***** PicN PicH *****
    Private m_RequestPicture As Boolean
    Private m_RequestPicturePath As String

    ''''''''''''''''for moxa camera''''''''''''''''''''''
    Private m_StrWindow As String
    Private m_StrSavingImages As String
    ''' <summary>
    ''' ConcurrentQueue allows enqueue and dequeue from different threads without an external lock,
    ''' so a producing callback and the delay-preview worker can share it directly.
    ''' </summary>
    Private m_DelayPreviewQueue As ConcurrentQueue(Of RealDataCallBackStructure)
    ''' <summary>
    ''' BackgroundWorker runs DoWork on a thread-pool thread; when created on the UI thread, it
    ''' raises ProgressChanged and RunWorkerCompleted back on that thread.
    ''' </summary>
    Private WithEvents m_BWDelayPreview As BackgroundWorker
    Private WithEvents m_BWAfterRec As BackgroundWorker
    Private WithEvents m_InitBW As BackgroundWorker
    Private WithEvents m_SetOSDBW As BackgroundWorker
    Private WithEvents m_SetGPSOSDBW As BackgroundWorker
    Private m_RealTimeText As String                                'Store device realtime infomation. Realtime is realtime information form device
    Private m_DelayText As String                                   'Store device delay infomation. Delay is delay preview information from queue
    Private m_BufferText As String
    '=== 1 is reader, 2 is writer, 3 is upgrader write.
    Private m_ReadWriteLock As ReaderWriterLock
    '=== Store the grab image info
    Private m_FrameInfo As ClsICamCtrl.ICamFrameInfoStructure
    '=== Save images
    Private m_hGrabHandle As Thread
    '=== Display ICam images
    Private WithEvents m_BWDisplay As BackgroundWorker
    '=== Save ICam images
    Private WithEvents m_BWSaveICamImg As BackgroundWorker
    ''' <summary>
    ''' Measures how long capture has been running, independent of the frame counters below.
    ''' </summary>
    Private m_ICamCapturedSW As Stopwatch
    '***** ICam information ****
    Private m_ICamCaptured As Long
    Private m_ICamProcessed As Long
    Private m_ICamDiscarded As Long
    Private m_ICamSaved As Long
    <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=100)> Public m_strInfoFrame As String()

    ''' <summary>
    ''' UShort confines the OSD vertical position to 0 through 65,535, so a negative value cannot be
    ''' stored here.
    ''' </summary>
    Private m_OSDY As UShort                                        'Calculated at realplay monitor render

    '*****Real Play Queue*****
    Private m_RealPlayQueue As Queue(Of String)
    Private WithEvents m_RealPlayBW As System.ComponentModel.BackgroundWorker
    Private WithEvents m_RealCapture As System.ComponentModel.BackgroundWorker

End Class
