' Shows the current time and date plus CPU, RAM and storage usage bars with tooltips. Each timer
' tick updates the clock labels and, if the BackgroundWorker is idle, starts one sample. The
' worker reads the processor counter, physical memory and disk sizes, then returns a seven-element
' string array. The completion handler passes that array to UpdateInfo on the UI thread, which
' resizes the bars, sets tooltips and raises the CPU and free-disk events. Until SetLang runs, the
' tooltip prefixes for total and used are empty.
Option Compare Text
Imports System.IO
Imports System.ComponentModel
Imports NorneTia
Public Class CtlDateTimeCPU

    Public Event CPUUsageChanged(ByVal rate As Single)
    Public Event FreeDiskSizeAlertEvent(ByVal size As Long)
    Private m_CPUCounter As PerformanceCounter
    Private WithEvents m_UpdateBW As BackgroundWorker
    Private m_StrTotal As String
    Private m_StrUsed As String

    Public Sub New()
        Dim T As New Stopwatch
        T.Start()
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        T.Stop()
        If G_Log IsNot Nothing Then
            G_Log.WriteLog(Me.Name & ".InitializeComponent elapsed:" & CStr(T.ElapsedMilliseconds) & "ms")
        End If
    End Sub
    ''' <summary>
    ''' Returns False instead of throwing if the timer cannot be started.
    ''' </summary>
    Public Function StartTimer() As Boolean
        Try
            TmrDateTimeCPU.Start()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function StopTimer() As Boolean
        Try
            TmrDateTimeCPU.Stop()
            If Not m_UpdateBW Is Nothing Then
                ' The worker's completion is posted to the UI thread, and IsBusy only clears
                ' there, so pumping messages is what lets this loop end; without DoEvents it would
                ' spin forever.
                Do While (m_UpdateBW.IsBusy)
                    Application.DoEvents()
                Loop
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub TmrDateTimeCPU_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TmrDateTimeCPU.Tick

        LblTime.Text = Format(Now, "HH:mm:ss")
        LblDate.Text = Format(Now, "yyyy-MM-dd")
        ' The worker is created lazily on the first tick; because the field is WithEvents, its
        ' Handles methods attach as soon as it is assigned.
        If m_UpdateBW Is Nothing Then
            m_UpdateBW = New BackgroundWorker()
            m_UpdateBW.WorkerSupportsCancellation = True
        End If
        ' If the previous sample is still running, this tick only refreshes the clock, so samples
        ' never overlap.
        If m_UpdateBW.IsBusy = False Then
            m_UpdateBW.RunWorkerAsync()
        End If
    End Sub

    Private Sub m_UpdateBW_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles m_UpdateBW.DoWork

        Try
            Dim CPURate As Single
            'CPU
            Dim totalmemory As ULong
            Dim useMemory As ULong
            totalmemory = My.Computer.Info.TotalPhysicalMemory
            useMemory = My.Computer.Info.TotalPhysicalMemory - My.Computer.Info.AvailablePhysicalMemory
            Dim TotalDisk As Int64 = 0
            Dim UsedDisk As Int64 = 0
            Dim FreeDisk As Int64 = 0
            Dim CpuUsageRate As Single = 0
            Dim RamUsageRate As Single = 0
            Dim StoUsageRate As Single = 0
            Dim CpuUsageText As String
            Dim RamUsageText As String
            Dim StoUsageText As String
            Dim rets(6) As String
            ' Created lazily on the worker thread. A rate counter needs two readings, so the first
            ' NextValue yields 0 and the first tick shows 0% CPU.
            If m_CPUCounter Is Nothing Then
                m_CPUCounter = New PerformanceCounter("Processor", "% Processor Time", "_Total")
            End If
            CPURate = m_CPUCounter.NextValue

            If G_Config.DiskEnabled Then
                Dim AllDrive() As IO.DriveInfo = System.IO.DriveInfo.GetDrives()
                For Each oDriveInfo As IO.DriveInfo In AllDrive
                    ' A drive counts only if its root name followed by a pipe appears in the Disks
                    ' setting, e.g. "C:\|"; drives that are not ready are skipped.
                    If G_Config.Disks.IndexOf(oDriveInfo.Name & "|") >= 0 AndAlso oDriveInfo.IsReady Then
                        TotalDisk += oDriveInfo.TotalSize
                        UsedDisk += (oDriveInfo.TotalSize - oDriveInfo.AvailableFreeSpace)
                        FreeDisk += oDriveInfo.AvailableFreeSpace
                    End If
                Next
            Else
                ' Uses the text before the first backslash as the drive, e.g. "D:\Rec\Cam1" gives
                ' "D:".
                Dim ls_temp() As String = Split(G_Config.RecordFolder, "\")
                If ExistsDirectory(ls_temp(0)) Then
                    TotalDisk = GetTotalDiskSize(ls_temp(0))
                    UsedDisk = GetUsedDiskSpace(ls_temp(0))
                    FreeDisk = GetFreeDiskSize(ls_temp(0))
                Else
                    StoUsageRate = 0
                    StoUsageText = ""
                End If
            End If

            ' Guards the division when no drive matched or sizes are unavailable; e.g. 30 GB used
            ' of 120 GB gives 0.25.
            If TotalDisk > 0 Then
                StoUsageRate = UsedDisk / TotalDisk
                StoUsageText = m_StrTotal & ":" & StrFormatByteSize64(TotalDisk) & vbCrLf & m_StrUsed & ":" & StrFormatByteSize64(UsedDisk)
            Else
                StoUsageText = ""
            End If
            ' The counter reports 0 to 100 percent; the bars need a 0 to 1 fraction.
            CpuUsageRate = CPURate / 100
            CpuUsageText = CInt(CPURate) & "%"

            RamUsageRate = useMemory / totalmemory
            ' Picks the largest unit the total reaches, e.g. 8589934592 bytes gives "8.00GB", and
            ' shows the used amount in that same unit.
            If totalmemory >= (1024 * 1024 * 1024) Then
                RamUsageText = m_StrTotal & ":" & (totalmemory / (1024 * 1024 * 1024)).ToString("0.00") & "GB" & vbCrLf _
                    & m_StrUsed & ":" & (useMemory / (1024 * 1024 * 1024)).ToString("0.00") & "GB"
            ElseIf totalmemory >= (1024 * 1024) Then
                RamUsageText = m_StrTotal & ":" & (totalmemory / (1024 * 1024)).ToString("0.00") & "MB" & vbCrLf _
                    & m_StrUsed & ":" & (useMemory / (1024 * 1024)).ToString("0.00") & "MB"
            Else
                RamUsageText = m_StrTotal & ":" & (totalmemory / 1024).ToString("0.00") & "KB" & vbCrLf _
                    & m_StrUsed & ":" & (useMemory / 1024).ToString("0.00") & "KB"
            End If

            ' Numbers are stored as strings here and converted back in UpdateInfo, so these index
            ' positions are the contract between the two methods.
            rets(0) = CpuUsageRate
            rets(1) = RamUsageRate
            rets(2) = StoUsageRate
            rets(3) = CpuUsageText
            rets(4) = RamUsageText
            rets(5) = StoUsageText
            rets(6) = FreeDisk

            e.Result = rets
        Catch ex As Exception
            ' On failure e.Result stays Nothing; indexing it then throws in the completion
            ' handler, whose empty Catch skips that update.
            If G_Log IsNot Nothing Then G_Log.WriteLog(Me.Name & ".UpdateBW_DoWork:" & ex.Message)
        End Try

    End Sub
    Private Sub m_UpdateBW_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles m_UpdateBW.RunWorkerCompleted
        Try
            Dim results() As String = e.Result
            ' Completion normally arrives on the UI thread that started the worker, so the Invoke
            ' branch covers only the other case.
            If Me.InvokeRequired Then
                Me.Invoke(New UpdateInfoDelegate(AddressOf UpdateInfo), New Object() {results})
            Else
                UpdateInfo(results)
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Delegate Sub UpdateInfoDelegate(ByVal results() As String)
    Private Sub UpdateInfo(ByVal results() As String)


        Dim CpuUsageRate As Single = results(0)
        Dim RamUsageRate As Single = results(1)
        Dim StoUsageRate As Single = results(2)
        Dim CpuUsageText As String = results(3)
        Dim RamUsageText As String = results(4)
        Dim StoUsageText As String = results(5)
        Dim FreeDiskSize As Long = results(6)

        RaiseEvent CPUUsageChanged(CpuUsageRate)
        ' Bar width is a fraction of the frame label, less 2 pixels; e.g. a 102-pixel frame at
        ' 0.25 gives a 25-pixel bar.
        LblCPUUsage.Width = (LblCPUTotal.Width - 2) * (CpuUsageRate)
        TtDateTimeCPU.SetToolTip(LblCPUUsage, CpuUsageText)
        TtDateTimeCPU.SetToolTip(LblCPUTotal, CpuUsageText)
        LblRAMUsage.Width = (LblRAMTotal.Width - 2) * (RamUsageRate)
        TtDateTimeCPU.SetToolTip(LblRAMUsage, RamUsageText)
        TtDateTimeCPU.SetToolTip(LblRAMTotal, RamUsageText)

        ' RecordWarningSpace is a percentage; at 90 the alert fires on every sample while storage
        ' usage is above 0.9.
        If StoUsageRate > G_Config.RecordWarningSpace / 100 Then
            RaiseEvent FreeDiskSizeAlertEvent(FreeDiskSize)
        Else
        End If
        LblSTOUsage.Width = (LblSTOTotal.Width - 2) * (StoUsageRate)
        TtDateTimeCPU.SetToolTip(LblSTOUsage, StoUsageText)
        TtDateTimeCPU.SetToolTip(LblSTOTotal, StoUsageText)

    End Sub

    Public Sub SetLang()
        ' Loads the localized "total" and "used" words used as prefixes in the RAM and storage
        ' tooltips.
        Dim [lib] As GSLang.ClsLangUnit = ModMain.G_LangWK.GetUnit("commons")
        m_StrTotal = [lib].GetUnit("total").GetText
        m_StrUsed = [lib].GetUnit("used").GetText
    End Sub

End Class
