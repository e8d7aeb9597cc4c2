Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports ZalbeNex
Imports ZalbeNex.GSMap
Imports System.Collections.Concurrent
Imports Emgu.CV
Imports Emgu.CV.CvEnum
Imports Emgu.CV.Structure
Imports Emgu.CV.UI
Imports System.Threading
Imports System.Web
Imports System.Drawing.Imaging
Imports System.Text.RegularExpressions
Imports ZalbeNex.UI
Imports System.Drawing.Drawing2D
Imports System.Security.Cryptography

Partial Public Class CtlMonitor
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Tells the hosting screen that picture saving stopped on this one monitor. Stopping picture
    ''' saving on all monitors or only on the checked ones raises its own separate event below, so a
    ''' handler that subscribes only to this event does not receive those group actions.
    ''' </summary>
    Public Event MonitorStopPictureSaving As MonitorStopPictureSavingEventHandler

    ''' <summary>
    ''' When OSD editing start
    ''' </summary>
    Public Event MonitorOSDEditing As MonitorOSDEditingEventHandler

    ''' <summary>
    ''' When OSD editing completed
    ''' </summary>
    Public Event MonitorOSDEditingCompleted As MonitorOSDEditingCompletedEventHandler

    ''' <summary>
    ''' When OSD changed
    ''' </summary>
    Public Event MonitorOSDReLoaded As MonitorOSDReLoadedEventHandler

    ''' <summary>
    ''' When RecSaveAs setting up
    ''' </summary>
    Public Event MonitorRecSaveAsSettingUp As MonitorRecSaveAsSettingUpEventHandler

    ''' <summary>
    ''' When RecSaveAs setting completed
    ''' </summary>
    Public Event MonitorRecSaveAsSettingUpCompleted As MonitorRecSaveAsSettingUpCompletedEventHandler

    ''' <summary>
    ''' When PicH setting up
    ''' </summary>
    Public Event MonitorPicHConfig As MonitorPicHConfigEventHandler

    ''' <summary>
    ''' When PicH change completed
    ''' </summary>
    Public Event MonitorPicHConfigCompleted As MonitorPicHConfigCompletedEventHandler

    ''' <summary>
    ''' When start all recording
    ''' </summary>
    Public Event AllMonitorsStartRecording As AllMonitorsStartRecordingEventHandler

    ''' <summary>
    ''' When stop all recording
    ''' </summary>
    Public Event AllMonitorsStopRecording As AllMonitorsStopRecordingEventHandler

    ''' <summary>
    ''' When all monitor start save captured pictures to PicH
    ''' </summary>
    Public Event AllMonitorStartPictureSaving As AllMonitorStartPictureSavingEventHandler

    ''' <summary>
    ''' When all monitor stop save captured pictures to PicH
    ''' </summary>
    Public Event AllMonitorStopPictureSaving As AllMonitorStopPictureSavingEventHandler

    ''' <summary>
    ''' When all monitors close
    ''' </summary>
    Public Event AllMonitorsClose As AllMonitorsCloseEventHandler

    ''' <summary>
    ''' When All RecSaveAs
    ''' </summary>
    Public Event AllMonitorsRecSaveAs As AllMonitorsRecSaveAsEventHandler

    ''' <summary>
    ''' When All monitors would capture and save pictures
    ''' </summary>
    Public Event AllMonitorsCapturePicture As AllMonitorsCapturePictureEventHandler

    ''' <summary>
    ''' When start record checked monitors
    ''' </summary>
    Public Event CheckedMonitorStartRecording As CheckedMonitorStartRecordingEventHandler

    ''' <summary>
    ''' When stop record checked monitors
    ''' </summary>
    Public Event CheckedMonitorStopRecording As CheckedMonitorStopRecordingEventHandler

    ''' <summary>
    ''' When start save pictures to PicH of checked monitors
    ''' </summary>
    Public Event CheckedMonitorStartPictureSaving As CheckedMonitorStartPictureSavingEventHandler

    ''' <summary>
    ''' When stop save pictures to PicH of checked monitors
    ''' </summary>
    Public Event CheckedMonitorStopPictureSaving As CheckedMonitorStopPictureSavingEventHandler

End Class
