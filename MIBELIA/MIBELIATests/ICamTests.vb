Imports System.IO
Imports Xunit
Imports MIBELIA

''' <summary>
''' Behind the licence, an industrial camera of the stand-in (icams.xml, its first camera) added to
''' the program's data and opened by the network pass (ModMain.DeviceNetworkCheck), as FrmMain
''' handles it; no aid address, so no UDP port is bound. The stand-in reads its camera file once per
''' run and writes changes back, so the run points it at a temp copy.
''' </summary>
Public Class ICamTests
    Implements IDisposable

    Private Shared ReadOnly s_Icams As String = CopyIcams()
    Private ReadOnly m_Dir As String = StartedGlobals.Make()
    Private ReadOnly m_Dialogs As New Dialogs()
    Private ReadOnly m_Frm As FrmMain
    Private ReadOnly m_Dev As ClsDBDevices.DBDeviceInfo

    Private Shared Function CopyIcams() As String
        Dim file As String = Path.Combine(Path.GetTempPath(), "mibelia-icams-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "icams.xml"), file)
        Return file
    End Function

    Public Sub New()
        Environment.SetEnvironmentVariable("MVCAMSDK_ICAMS", s_Icams)
        G_Host = New List(Of String)
        m_Frm = MainWindowTests.NewMainWindow("")
        m_Frm.TmrMain.Stop()

        ClsMvCamCtrl.EnumDevices()
        m_Dev = New ClsDBDevices.DBDeviceInfo With {.DeviceID = G_Devices.GetNewDeviceID(), .DeviceName = "Top", .DeviceIP = "127.0.0.21",
            .DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM, .DeviceSN = "DA0113580", .DeviceMAC = "00-11-1C-F5-0A-01", .UserName = "", .Password = "", .LoginID = -1}
        Assert.True(G_Devices.Add(m_Dev))
        m_Dev = G_Devices(m_Dev.DeviceID)
        DeviceNetworkCheck()
        Assert.Equal(ClsDBDevices.DeviceStatusEnum.Online, m_Dev.DeviceStatus)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If m_Dev.ICAMFeatureForm IsNot Nothing Then m_Dev.ICAMFeatureForm.Dispose()
        m_Dev.ICam.CloseICam()
        m_Frm.Dispose()
        m_Dialogs.Dispose()
        GrantingLicense.Grant(False)
        G_FormWait.Dispose()
        G_FormLogin.Dispose()
        StartedGlobals.Drop(m_Dir)
        File.Delete(s_Icams)
    End Sub

    Private Shared Function WaitFor(cond As Func(Of Boolean)) As Boolean
        Dim until As Date = Now.AddSeconds(8)
        Do Until cond()
            If Now > until Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return True
    End Function

    <Fact>
    Public Sub FeatureWindowShowsRangeAndMacSetsAValueAndKeepsFavourites()
        m_Frm.InitFeatureForm(m_Dev)
        Dim ctl As CtlICamFeatures = m_Dev.ICAMFeatureForm.CtlICamFeatures1
        Dim group = Function(name As String) ctl.ScFeature.Panel1.Controls("Pl" & name)
        Dim width As Panel = group("ImageFormatControl").Controls("Pl_PlImageFormatControl_Width")
        Dim widthBox = DirectCast(width.Controls(0), MireRen.CtlScrollTextBox)
        Assert.True(WaitFor(Function() Not ctl.IsBusy AndAlso widthBox.Maximum <> 100))
        Assert.Equal({64L, 1280L, 640L}, {widthBox.Minimum, widthBox.Maximum, widthBox.Value})
        Dim mac = group("TransportLayerControl").Controls("Pl_PlTransportLayerControl_GevMACAddress").Controls(0)
        Assert.Equal("00-11-1C-F5-0A-01", mac.Text)

        widthBox.Value = 800
        m_Dev.ICam.StopGrabbing()
        Dim v As New ClsMvCamCtrl.MVCC_INTVALUE_EX
        Assert.Equal(0, m_Dev.ICam.GetIntValueEx("Width", v))
        Assert.Equal(800L, v.nCurValue)

        ' The favourites menu on a feature's row, then on its row among the favourites.
        ctl.TvFeatures.SelectedNode = ctl.TvFeatures.Nodes("FeatureTree").Nodes("ImageFormatControl")
        Dim favourites = group("Favorites")
        Dim menu = Sub(row As Panel, item As ToolStripMenuItem)
                       ' WM_CONTEXTMENU from the keyboard: the row's ContextMenuStrip opens on it.
                       Dim m As Message = Message.Create(row.Handle, &H7B, row.Handle, New IntPtr(-1))
                       GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(row, {m})
                       Assert.Same(row, ctl.CmsFavorites.SourceControl)
                       Assert.True(item.Visible AndAlso item.Enabled)
                       item.PerformClick()
                       ctl.CmsFavorites.Close()
                   End Sub
        menu(width, ctl.TsmiFavoritesAdd)
        Dim favourite As Panel = favourites.Controls("Pl_PlFavorites_Width")
        Assert.NotNull(favourite)
        menu(favourite, ctl.TsmiFavoritesRemove)
        Assert.Empty(favourites.Controls)
        Assert.False(G_ICamFeatures.ContainsICamFavorite("Width", G_Users.CurrentLoginUser.UserID, m_Dev.DeviceID))
        menu(width, ctl.TsmiFavoritesAdd)
        Assert.Single(favourites.Controls)
        Assert.True(G_ICamFeatures.ContainsICamFavorite("Width", G_Users.CurrentLoginUser.UserID, m_Dev.DeviceID))
        Assert.Empty(m_Dialogs.Boxes)
    End Sub

    ''' <summary>The lines of the tile's session catalogue, which sits beside the session's folder
    ''' (Records\<day>\<serial>\<start>) named after it; or of the device's record file beside it.</summary>
    Private Function Catalogue(Optional ofTheDevice As Boolean = False) As String()
        Dim session As String = Directory.GetDirectories(G_Config.RecordFolder, "*", SearchOption.AllDirectories).
            Single(Function(d) Path.GetFileName(Path.GetDirectoryName(d)) = m_Dev.DeviceSN)
        Return File.ReadAllLines(If(ofTheDevice, Path.Combine(Path.GetDirectoryName(session), m_Dev.DeviceSN), session) & ".dat")
    End Function

    ''' <summary>The session stops itself; the stopped tile's panel shows its final counts. By frame
    ''' the first frame is saved, so 5 pictures every 2nd frame take 9 frames.</summary>
    <Theory>
    <InlineData("1,1,0,1,3,0", 2, 4, Nothing)> ' by time: a picture a second, stopping after 3 s
    <InlineData("2,2,0,1,5,0", 5, 5, "9")> ' by frame: every 2nd frame, stopping at 5 pictures
    Public Sub PicNOnATileStopsItselfWritingItsCatalogue(picN As String, least As Integer, most As Integer, captured As String)
        G_Config.ICamPicN = picN
        ' By frame, the grab thread stops the session through Invoke, which needs the window's
        ' handle (a shown window has it).
        Dim handle As IntPtr = m_Frm.Handle
        Dim tile As CtlMonitor = m_Frm.CtlMonitors1.SelectedMonitor
        m_Frm.CtlMonitors1.ConnectRealPlay(m_Dev, 1, 0)
        Try
            Assert.True(tile.PlayHandle >= 0)
            tile.TsmiPicN.PerformClick()
            Assert.Equal("picNStop", tile.LblRecord.Tag)
            Assert.True(G_PictureSavingDevices.ContainsKey(m_Dev.DeviceID))

            Assert.True(WaitFor(Function() Not G_PictureSavingDevices.ContainsKey(m_Dev.DeviceID)))
            Assert.Equal("picN", tile.LblRecord.Tag)
            Assert.False(tile.TmrSavePicture.Enabled)
            Assert.InRange(Catalogue().Length, least, most)
            Assert.Equal(CStr(Catalogue().Length), tile.LblICamSavedVal.Text)
            If captured IsNot Nothing Then Assert.Equal(captured, tile.LblICamCapturedVal.Text)
        Finally
            tile.StopRealPlay()
        End Try
        Assert.True(tile.PlayHandle < 0)
        Assert.Empty(m_Dialogs.Boxes)
    End Sub

    ''' <summary>A picture every 10 s without a stop, stopped from the menu after the one at second 0.</summary>
    <Fact>
    Public Sub TimedPicNStoppedAfterItsFirstPictureEndsWithACatalogueOfOne()
        G_Config.ICamPicN = "1,10,0,0,3,0"
        Dim tile As CtlMonitor = m_Frm.CtlMonitors1.SelectedMonitor
        m_Frm.CtlMonitors1.ConnectRealPlay(m_Dev, 1, 0)
        Try
            tile.TsmiPicN.PerformClick()
            Assert.True(WaitFor(Function() tile.LblICamSavedVal.Text = "1"))
            tile.TsmiPicN.PerformClick()
            Assert.False(G_PictureSavingDevices.ContainsKey(m_Dev.DeviceID))
            Assert.Equal("picN", tile.LblRecord.Tag)
            Assert.False(tile.TmrSavePicture.Enabled)
            Dim pic As String = Catalogue().Single().Split("|"c)(1)
            ' The device's record of the session starts and ends at that picture.
            Dim rec As String() = Catalogue(True).Single().Split("|"c)
            Assert.Equal({"REC", pic, pic, "0"}, {rec(0), rec(1), rec(2), rec(5)})
        Finally
            tile.StopRealPlay()
        End Try
        Assert.Empty(m_Dialogs.Boxes)
    End Sub

    ''' <summary>The camera waits for a trigger that never comes: a timed PicN and a PicH stopped from
    ''' the menu before any picture free the device, bring the tile's buttons back and write no catalogue.</summary>
    <Fact>
    Public Sub PicNAndPicHStoppedBeforeAnyPictureFreeTheDevice()
        G_Config.ICamPicN = "1,10,0,0,3,0"
        Dim tile As CtlMonitor = m_Frm.CtlMonitors1.SelectedMonitor
        m_Frm.CtlMonitors1.ConnectRealPlay(m_Dev, 1, 0)
        m_Dev.ICam.TriggerMode = 1
        m_Frm.Enabled = True ' as the first tick of the program leaves it
        Try
            tile.TsmiPicN.PerformClick()
            tile.TsmiPicN.PerformClick()
            Assert.Equal("picN", tile.LblRecord.Tag)
            Assert.False(G_PictureSavingDevices.ContainsKey(m_Dev.DeviceID))
            MainWindowTests.Click(tile.LblPicH)
            tile.TsmiPicH.PerformClick()
            tile.TsmiPicH.PerformClick()
            Assert.Equal("picH", tile.LblRecord.Tag)
            Assert.True(WaitFor(Function() tile.BtnICamInfoConfirm.Enabled AndAlso Not tile.TmrSavePicture.Enabled))
            Assert.False(G_PictureSavingDevices.ContainsKey(m_Dev.DeviceID))
            Assert.Empty(Directory.GetFiles(G_Config.RecordFolder, "*.dat", SearchOption.AllDirectories))
        Finally
            m_Dev.ICam.TriggerMode = 0
            tile.StopRealPlay()
        End Try
        Assert.Empty(m_Dialogs.Boxes)
    End Sub

    ''' <summary>PicH chosen on the tile's button, then started and stopped from the menu.</summary>
    <Fact>
    Public Sub MenusPicHWithPicHChosenTakesPictures()
        Dim tile As CtlMonitor = m_Frm.CtlMonitors1.SelectedMonitor
        m_Frm.CtlMonitors1.ConnectRealPlay(m_Dev, 1, 0)
        Try
            MainWindowTests.Click(tile.LblPicH)
            tile.TsmiPicH.PerformClick()
            Assert.Equal("picHStop", tile.LblRecord.Tag)
            Assert.False(G_RecordingDevices.ContainsKey(m_Dev.DeviceID))
            Assert.True(WaitFor(Function() tile.LblICamCapturedVal.Text <> "0"))
            tile.TsmiPicH.PerformClick()
            Assert.Equal("picH", tile.LblRecord.Tag)
            ' The pictures are written in the background; its end stops the timer and writes the catalogue.
            Assert.True(WaitFor(Function() Not tile.TmrSavePicture.Enabled))
            Assert.NotEmpty(Catalogue())
        Finally
            tile.StopRealPlay()
        End Try
        Assert.Empty(m_Dialogs.Boxes)
    End Sub

End Class
