' Declares the public events this partial user control exposes to its host for responses,
' connection, delay, closing, recording and picture saving.
Imports System.ComponentModel.Design
Imports System.Diagnostics.CodeAnalysis
Imports System.Drawing.Design
Imports System.Net.Sockets
Imports System.Threading
Imports GSLicense
Imports GSLicense.Service
Imports NorsaLia
Imports NorneTia
Imports SysCGI
Imports SysONVIF

Partial Public Class CtlMonitor
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Each event has its own handler delegate type, so a subscriber's method must match that
    ''' delegate's signature.
    ''' </summary>
    Public Event MonitorResponseMsg As MonitorResponseMsgEventHandler
    Public Event MonitorConnected As MonitorConnectedEventHandler
    Public Event MonitorDelayed As MonitorDelayedEventHandler
    Public Event MonitorClosed As MonitorClosedEventHandler
    ''' <summary>
    ''' Recording has paired start and stop events, while picture saving has only a start event.
    ''' </summary>
    Public Event MonitorStartRecording As MonitorStartRecordingEventHandler
    Public Event MonitorStopRecording As MonitorStopRecordingEventHandler
    Public Event MonitorStartPictureSaving As MonitorStartPictureSavingEventHandler
End Class
