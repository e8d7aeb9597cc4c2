' Appends queued messages, each prefixed with a timestamp and tab, to a UTF-8 file from a
' background worker. WriteLog enqueues and, if no drain runs, opens the file and starts the
' worker; completion reruns it for late messages or closes the file. Init must run first.
Imports System.ComponentModel
Imports System.IO
Imports System.Text

Public Class ClsLog
    Private m_LogPath As String
    Private m_LogName As String
    Private m_LogQue As Queue(Of String)
    Private m_Writer As StreamWriter
    ''' <summary>
    ''' True from opening the writer until completion finds the queue empty, so only one writer and
    ''' worker run.
    ''' </summary>
    Private m_Running As Boolean

    Private WithEvents m_BWLog As BackgroundWorker

    Public ReadOnly Property IsBusy As Boolean
        Get
            Return m_BWLog.IsBusy
        End Get
    End Property

    Public Sub Init(logPath As String, logName As String)
        m_LogPath = logPath
        m_LogName = logName
        m_LogQue = New Queue(Of String)
        m_BWLog = New BackgroundWorker
    End Sub

    Private Sub m_BWLog_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles m_BWLog.DoWork
        Dim ary As String()
        Dim dt_Log As String
        SyncLock m_LogQue
            ' Snapshot under the lock so callers keep enqueueing while lines are written.
            ary = m_LogQue.ToArray
            m_LogQue.Clear()
        End SyncLock
        For Each aryItem As String In ary
            ' Stamped at write time, not enqueue time.
            dt_Log = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.fff")
            m_Writer.WriteLine(dt_Log + Chr(9) + aryItem)
        Next
    End Sub

    Private Sub m_BWLog_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles m_BWLog.RunWorkerCompleted
        SyncLock m_LogQue
            ' Shares WriteLog's lock, so a new message is drained by the rerun or starts a fresh
            ' writer.
            If m_LogQue.Count > 0 Then
                m_BWLog.RunWorkerAsync()
            Else
                m_Writer.Flush()
                m_Writer.Close()
                m_Running = False
            End If
        End SyncLock
    End Sub

    Public Sub WriteLog(msg As String)
        Try
            SyncLock m_LogQue
                m_LogQue.Enqueue(msg)
                If m_Running = False Then
                    If ExistsDirectory(m_LogPath) = False Then
                        CreateDirectory(m_LogPath)
                    End If
                    '' Write Log
                    m_Writer = New StreamWriter(m_LogPath & "\" & m_LogName & ".log", True, Encoding.UTF8)
                    m_BWLog.RunWorkerAsync()
                    m_Running = True
                End If
            End SyncLock
        Catch ex As Exception
        End Try
    End Sub

End Class
