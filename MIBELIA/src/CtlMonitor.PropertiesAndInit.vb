' Partial definition of a monitor tile user control that plays one device's video, covering its
' events, read-only state accessors and setup. Init puts fields back to sentinel values, hides
' every overlay panel inside one layout pass, routes hover events from child controls to shared
' handlers, and starts a background worker that obtains a player port. InitDrivers builds this
' session's recording folders on each configured disk and needs m_VideoStartTime and m_DevInfo to
' be set before it runs. SetIsMain reconnects the live stream only while playback is active.
Option Compare Text

Imports System.Runtime.InteropServices
Imports Emgu.CV
Imports Emgu.CV.ML.MlEnum
Imports MireRen
Imports NorneTia

Partial Public Class CtlMonitor
    Inherits System.Windows.Forms.UserControl

    Public Event CheckedMonitorClose As CheckedMonitorCloseEventHandler
    Public Event CheckedMonitorRecSaveAs As CheckedMonitorRecSaveAsEventHandler
    Public Event CheckedMonitorCapturePicture As CheckedMonitorCapturePictureEventHandler

    Public Event MonitorPictureCapturedEvent As MonitorPictureCapturedEventEventHandler
    Public Event MonitorRecordSavedEvent As MonitorRecordSavedEventEventHandler
    Public Event MonitorPromptMsgEvent As MonitorPromptMsgEventEventHandler
    Public Event SetFullScreenEvent As SetFullScreenEventEventHandler
    Public Event PTZPresetEvent As PTZPresetEventEventHandler

#Region "[共有プロパティ]"

    Public ReadOnly Property MonitorIndex() As Integer
        Get
            Return m_MonitorIndex
        End Get
    End Property

    Public ReadOnly Property IsMain() As Boolean
        Get
            Return m_IsMain
        End Get
    End Property

    Public ReadOnly Property IsRecording() As Boolean
        Get
            Return m_IsRecording
        End Get
    End Property

    Public ReadOnly Property IsPicNSaving() As Boolean
        Get
            Return m_IsPicNSaving
        End Get
    End Property

    Public ReadOnly Property Device() As ClsDBDevices.DBDeviceInfo
        Get
            Return m_DevInfo
        End Get
    End Property

    ''' <summary>
    ''' Holds -1 after Init until playback sets it; SetIsMain reads a negative value as not playing.
    ''' </summary>
    Public ReadOnly Property PlayHandle() As Integer
        Get
            Return m_PlayHandle
        End Get
    End Property

    ''' <summary>
    ''' Holds -1 after Init until a stream is chosen.
    ''' </summary>
    Public ReadOnly Property StreamType() As Integer
        Get
            Return m_StreamType
        End Get
    End Property

    Public ReadOnly Property DelayTime() As Integer
        Get
            Return m_DelayTime
        End Get
    End Property

#End Region

#Region "[共有メソッド]"
    ''' <summary>
    ''' Passes straight through to ChkMonitor, so reading it always matches the checkbox state on
    ''' screen.
    ''' </summary>
    Public Property Checked() As Boolean
        Get
            Return ChkMonitor.Checked
        End Get
        Set(ByVal value As Boolean)
            ChkMonitor.Checked = value
        End Set
    End Property

    Private _CPUBusy As Boolean
    Public Property CPUBusy() As Boolean
        Get
            Return _CPUBusy
        End Get
        Set(ByVal value As Boolean)
            _CPUBusy = value
        End Set
    End Property


    ''' <summary>
    ''' Resets this tile to its idle state. The three display, save and after-record workers are
    ''' replaced with new instances on every call.
    ''' </summary>
    Public Sub Init()

        ' -1 marks the port as not acquired yet, so m_InitBW_DoWork requests a new one.
        m_PlayerPort = -1
        m_PlayHandle = -1
        m_RecHandle = -1
        m_StreamType = -1
        m_DelayTime = 0
        m_BWDisplay = New System.ComponentModel.BackgroundWorker
        m_BWSaveICamImg = New System.ComponentModel.BackgroundWorker
        m_BWAfterRec = New System.ComponentModel.BackgroundWorker
        ' Suspending layout lets all the visibility changes below cause one layout pass at
        ' ResumeLayout.
        Me.SuspendLayout()
        Me.PlICamInfo.Visible = False
        Me.PlICamInfoExtend.Visible = False
        Me.BtnICamInfoConfirm.Visible = False
        Me.PlRecFlag.Visible = False
        Me.LblDelayText.Visible = False
        Me.PlButton.Visible = False
        Me.ChkMonitor.Visible = False
        Me.TsmiTalk.Visible = False
        Me.PlOSDInfoButton.Visible = False
        Me.PlRecSaveAsUI.Visible = False
        Me.PlPicHConfigUI.Visible = False
        Me.LblMsg.Visible = False
        InitAddHandlerEvents()
        InitPicNFlag()
        InitRecFlag()
        Me.TmrRecord.Enabled = False
        m_IsFullScreen = False
        m_IsShowButton = False
        m_IsShowPicNValMore = False
        m_IsRecordSaveAs = False
        m_RecordSaveAsPath = ""
        m_IsSelectedSaveAs = False
        m_IsAllSaveAs = False
        m_RequestPicture = False
        m_SavePicNRequest = False
        Me.TsmiOSDInfo.Enabled = False
        Me.PlOSDInfo.Enabled = False
        Me.ResumeLayout()
        ' Because m_InitBW is bound through Handles, assigning a new instance attaches
        ' m_InitBW_DoWork to it before RunWorkerAsync, and the port request then runs off the UI
        ' thread.
        m_InitBW = New System.ComponentModel.BackgroundWorker
        m_InitBW.RunWorkerAsync()
        ' Processes pending window messages so the hidden panels repaint before Init returns.
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Builds m_Drivers, one recording folder per configured disk root that exists. It stays
    ''' Nothing when disks are disabled, the setting is empty, or no root exists, so callers must
    ''' check for Nothing.
    ''' </summary>
    Private Sub InitDrivers()
        m_Drivers = Nothing
        If G_Config.DiskEnabled Then
            If String.IsNullOrEmpty(G_Config.Disks) = False Then
                ' G_Config.Disks holds roots separated by "|", and each root is checked on its
                ' own.
                Dim strDrivers() As String = Split(G_Config.Disks, "|")
                For Each dr As String In strDrivers
                    If ExistsDirectory(dr) Then
                        If m_Drivers Is Nothing Then
                            ReDim m_Drivers(0)
                        Else
                            ' Grows the array by one slot for each existing root, so the newest
                            ' path is always at Length - 1.
                            ReDim Preserve m_Drivers(m_Drivers.Length)
                        End If
                        ' For root "E:" the result is
                        ' "E:\UWVMSDATA\<yyyyMMdd>\<DeviceSN>\<yyyyMMddHHmmss>". For a root
                        ' written as "E:\", the doubled backslash collapses to a single one.
                        m_Drivers(m_Drivers.Length - 1) = String.Format("{0}\UWVMSDATA\{1}\{2}\{3}", _
                                        dr, _
                                        Format(m_VideoStartTime, "yyyyMMdd"), _
                                        m_DevInfo.DeviceSN, _
                                        Format(m_VideoStartTime, "yyyyMMddHHmmss")).Replace("\\", "\")
                        ' The shortcut is only made when the folder is new, so calling this again
                        ' for the same start time adds no second shortcut.
                        If ExistsDirectory(m_Drivers(m_Drivers.Length - 1)) = False Then
                            CreateDirectory(m_Drivers(m_Drivers.Length - 1))
                            ' Turns the root into a file name, so "E:" becomes "E:_UWVMSDATA.lnk",
                            ' then "E__UWVMSDATA.lnk", then "E_UWVMSDATA.lnk" inside
                            ' m_VideoFolder.
                            Dim strLink As String = m_VideoFolder & "\" & String.Format("{0}_UWVMSDATA.lnk", dr).Replace("\", "_").Replace(":", "_").Replace("__", "_")
                            Dim wShell As IWshRuntimeLibrary.WshShell
                            Dim lnkShortcut As IWshRuntimeLibrary.IWshShortcut
                            wShell = New IWshRuntimeLibrary.WshShell
                            lnkShortcut = CType(wShell.CreateShortcut(strLink), IWshRuntimeLibrary.IWshShortcut)
                            lnkShortcut.TargetPath = m_Drivers(m_Drivers.Length - 1)
                            lnkShortcut.Description = m_Drivers(m_Drivers.Length - 1)
                            ' Uses icon index 3 from shell32.dll's resources.
                            lnkShortcut.IconLocation = "shell32.dll,3"
                            lnkShortcut.WorkingDirectory = m_Drivers(m_Drivers.Length - 1)
                            lnkShortcut.Save()
                        End If
                    End If
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs on a worker thread. It asks the player library for a port only while the -1 sentinel
    ''' shows that none is held.
    ''' </summary>
    Private Sub m_InitBW_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles m_InitBW.DoWork
        If m_PlayerPort = -1 Then
            ClsPlayCtrl.PlayM4_GetPort(m_PlayerPort)
        End If
    End Sub
    ''' <summary>
    ''' Child controls cover PicMonitor and raise their own MouseEnter and MouseLeave events.
    ''' Routing all of them to the same pair of handlers makes a hover over any overlay count as a
    ''' hover over the tile.
    ''' </summary>
    Private Sub InitAddHandlerEvents()
        ' The cast makes AddHandler bind to the MouseEnter event declared on Control.
        AddHandler CType(PicMonitor, Control).MouseEnter, AddressOf PicMonitor_MouseEnter
        AddHandler PlButton.MouseEnter, AddressOf PicMonitor_MouseEnter
        AddHandler PicRecFlag.MouseEnter, AddressOf PicMonitor_MouseEnter
        AddHandler LblRecText.MouseEnter, AddressOf PicMonitor_MouseEnter
        AddHandler LblPicture.MouseEnter, AddressOf PicMonitor_MouseEnter
        AddHandler LblRecord.MouseEnter, AddressOf PicMonitor_MouseEnter
        AddHandler LblDelayText.MouseEnter, AddressOf PicMonitor_MouseEnter
        AddHandler LblOSDInfo.MouseEnter, AddressOf PicMonitor_MouseEnter
        AddHandler LblRecordSaveAs.MouseEnter, AddressOf PicMonitor_MouseEnter
        AddHandler PlPicture.MouseEnter, AddressOf PicMonitor_MouseEnter
        AddHandler PlRecord.MouseEnter, AddressOf PicMonitor_MouseEnter
        AddHandler PlOSDInfo.MouseEnter, AddressOf PicMonitor_MouseEnter
        AddHandler PlRecordSaveAs.MouseEnter, AddressOf PicMonitor_MouseEnter
        AddHandler ChkMonitor.MouseEnter, AddressOf PicMonitor_MouseEnter
        AddHandler PlPicN.MouseEnter, AddressOf PicMonitor_MouseEnter
        AddHandler LblPicN.MouseEnter, AddressOf PicMonitor_MouseEnter
        AddHandler PlPicH.MouseEnter, AddressOf PicMonitor_MouseEnter
        AddHandler LblPicH.MouseEnter, AddressOf PicMonitor_MouseEnter


        AddHandler CType(PicMonitor, Control).MouseLeave, AddressOf PicMonitor_MouseLeave
        AddHandler PlButton.MouseLeave, AddressOf PicMonitor_MouseLeave
        AddHandler PicRecFlag.MouseLeave, AddressOf PicMonitor_MouseLeave
        AddHandler LblRecText.MouseLeave, AddressOf PicMonitor_MouseLeave
        AddHandler LblPicture.MouseLeave, AddressOf PicMonitor_MouseLeave
        AddHandler LblRecord.MouseLeave, AddressOf PicMonitor_MouseLeave
        AddHandler LblDelayText.MouseLeave, AddressOf PicMonitor_MouseLeave
        AddHandler LblOSDInfo.MouseLeave, AddressOf PicMonitor_MouseLeave
        AddHandler LblRecordSaveAs.MouseLeave, AddressOf PicMonitor_MouseLeave
        AddHandler PlPicture.MouseLeave, AddressOf PicMonitor_MouseLeave
        AddHandler PlRecord.MouseLeave, AddressOf PicMonitor_MouseLeave
        AddHandler PlOSDInfo.MouseLeave, AddressOf PicMonitor_MouseLeave
        AddHandler PlRecordSaveAs.MouseLeave, AddressOf PicMonitor_MouseLeave
        AddHandler ChkMonitor.MouseLeave, AddressOf PicMonitor_MouseLeave
        AddHandler PlPicN.MouseLeave, AddressOf PicMonitor_MouseLeave
        AddHandler LblPicN.MouseLeave, AddressOf PicMonitor_MouseLeave
        AddHandler PlPicH.MouseLeave, AddressOf PicMonitor_MouseLeave
        AddHandler LblPicH.MouseLeave, AddressOf PicMonitor_MouseLeave
    End Sub
    ''' <summary>
    ''' The field is stored before MonitorIndex is read, so the label shows the new index on a
    ''' 1-based scale: index 0 displays as m_StrWindow &amp; ":1".
    ''' </summary>
    Public Sub SetMonitorIndex(ByVal index As Integer)
        m_MonitorIndex = index
        TsmiCurrentIndex.Text = m_StrWindow & ":" & CType(MonitorIndex + 1, String)

    End Sub
    ''' <summary>
    ''' Ignored for a Nothing device, for non-IPC devices, and for a value equal to the current one.
    ''' In those cases m_IsMain is left unchanged.
    ''' </summary>
    Public Sub SetIsMain(ByVal isMain As Boolean)
        If Not m_DevInfo Is Nothing Then
            If m_DevInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.IPC Then
                If Not m_IsMain = isMain Then
                    m_IsMain = isMain
                    ' Reconnects with the chosen stream only while a play handle exists. Otherwise
                    ' the new choice is only stored and used on the next connection.
                    If Not m_PlayHandle < 0 Then
                        Me.ConnectRealPlayMain(m_IsMain)
                    End If
                End If
            End If
        End If
    End Sub

#End Region

End Class
