Imports System.IO
Imports System.Text
Imports Xunit
Imports MIBELIA

''' <summary>
''' The built program (MIBELIA/src/bin/&lt;configuration&gt;) copied to a temp folder whose Data
''' holds only what the build lays there (Script\table\*.sql, lang.db), and started as its users
''' start it: mono MIBELIA.exe with the sc stand-in on PATH and MONO_IOMAP=all. The first start runs
''' once for the class: it goes on until the login dialog is up, and is then killed.
''' </summary>
Public Class ProgramCopy
    Implements IDisposable

    Public ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "mibelia-start-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly FirstStartLog As String
    Private ReadOnly m_ScDir As String

    Public Sub New()
        Dim bin As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar)
        Dim root As String = bin
        Do Until File.Exists(Path.Combine(root, "MIBELIA.sln"))
            root = Path.GetDirectoryName(root)
        Loop
        Dim configuration As String = Path.GetFileName(bin)
        m_ScDir = Path.Combine(root, "stubs", "Sc", "bin", configuration)
        Try
            CopyProgram(Path.Combine(root, "MIBELIA", "src", "bin", configuration), Dir)
            ' As root the start runs elevated; for anyone else dev.config keeps it from relaunching
            ' itself with "runas" (under Mono: again and again).
            File.WriteAllText(Path.Combine(Dir, "dev.config"), "")

            Using p = Start()
                WaitFor(Function() LogText().Contains("Begin to G_FormLogin.SetLoginMode") OrElse p.HasExited, 60)
                If Not p.HasExited Then p.Kill()
                p.WaitForExit()
            End Using
            FirstStartLog = LogText()
        Catch
            Dispose()
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' cp keeps the build's "Data" and "data" folders apart: under MONO_IOMAP, which this test run
    ''' has too, Mono may put a file meant for one into the other. Of Data only what the build lays
    ''' there is kept.
    ''' </summary>
    Private Shared Sub CopyProgram(from As String, dest As String)
        Using cp = Process.Start("cp", "-r """ & from & """ """ & dest & """")
            cp.WaitForExit()
        End Using
        For Each entry In Directory.GetFileSystemEntries(Path.Combine(dest, "Data"))
            Select Case Path.GetFileName(entry)
                Case "Script", "lang.db"
                Case Else
                    If Directory.Exists(entry) Then Directory.Delete(entry, True) Else File.Delete(entry)
            End Select
        Next
    End Sub

    Public ReadOnly Property DataDb As String
        Get
            Return Path.Combine(Dir, "Data", "data.db")
        End Get
    End Property

    Public Function Start() As Process
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(Dir, "MIBELIA.exe") & """") With {
            .UseShellExecute = False, .WorkingDirectory = Dir, .RedirectStandardOutput = True, .RedirectStandardError = True}
        psi.EnvironmentVariables("PATH") = m_ScDir & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH")
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Dim p As Process = Process.Start(psi)
        p.BeginOutputReadLine()
        p.BeginErrorReadLine()
        Return p
    End Function

    ''' <summary>The program's log (Data\Logs\MIBELIA.log), read while the program may write it.</summary>
    Public Function LogText() As String
        Dim file As String = Path.Combine(Dir, "Data", "Logs", "MIBELIA.log")
        If Not IO.File.Exists(file) Then Return ""
        Using fs As New FileStream(file, FileMode.Open, FileAccess.Read, FileShare.ReadWrite Or FileShare.Delete),
              rd As New StreamReader(fs, Encoding.UTF8)
            Return rd.ReadToEnd()
        End Using
    End Function

    Public Shared Function WaitFor(cond As Func(Of Boolean), seconds As Integer) As Boolean
        Dim until As Date = Now.AddSeconds(seconds)
        Do Until cond()
            If Now > until Then Return False
            Threading.Thread.Sleep(100)
        Loop
        Return True
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            Directory.Delete(Dir, True)
        Catch
        End Try
    End Sub

End Class

''' <summary>ModMain.Main started as a process: the first start, and a start that logs in by itself.</summary>
Public Class StartTests
    Implements IClassFixture(Of ProgramCopy)

    Private ReadOnly m_Program As ProgramCopy

    Public Sub New(program As ProgramCopy)
        m_Program = program
    End Sub

    <Fact>
    Public Sub FirstStartMakesDataDbFromTheScriptsAndOpensTheLogin()
        Assert.Contains("Begin to G_FormLogin.SetLoginMode", m_Program.FirstStartLog)
        Dim db As New GSDBLib.ClsDBWorker(m_Program.DataDb)
        Dim tables = db.GetDataSet("select name from sqlite_master where type='table'").Tables(0).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))).ToList()
        db.CloseDB()
        Dim scripts = Directory.GetFiles(Path.Combine(m_Program.Dir, "Data", "Script", "table")).Select(Function(f) Path.GetFileNameWithoutExtension(f)).ToList()
        Assert.NotEmpty(scripts)
        Assert.Empty(scripts.Except(tables))
    End Sub

    <Fact>
    Public Sub RememberedAutoLoginGoesOnToTheMainWindowWhichTheLicenceRefuses()
        ' What a login with both choices ticked leaves in data.db.
        G_DBWorker = New GSDBLib.ClsDBWorker(m_Program.DataDb)
        G_Users = New ClsDBUsers()
        Assert.True(G_Users.AddUser(New ClsDBUsers.DBUserInfo With {.UserID = -1, .Username = "alice1", .Password = "pw123", .Question = "pet", .Answer = "cat"}))
        G_Config = New ClsDBConfig()
        G_Config.RememberUid = "alice1"
        G_Config.RememberPwd = "pw123"
        G_Config.AutoLogin = True
        Assert.True(G_Config.SaveConfig())
        G_DBWorker.CloseDB()

        Using p = m_Program.Start()
            Dim ended As Boolean = p.WaitForExit(60000)
            If Not ended Then p.Kill()
            Assert.True(ended, "The program did not end by itself." & vbLf & m_Program.LogText())
        End Using
        Dim log As String = m_Program.LogText()
        Dim mainWindow As Integer = log.IndexOf("Preparing for New FrmMain")
        Assert.True(mainWindow > 0, log)
        Assert.Contains("Unauthorized!", log.Substring(mainWindow))
    End Sub

End Class

''' <summary>Behind the licence: the main window as Main builds it after the login.</summary>
Public Class MainWindowTests
    Implements IDisposable

    Private ReadOnly m_Dir As String = StartedGlobals.Make()

    Public Sub Dispose() Implements IDisposable.Dispose
        GrantingLicense.Grant(False)
        G_FormWait.Dispose()
        G_FormLogin.Dispose()
        StartedGlobals.Drop(m_Dir)
    End Sub

    ''' <summary>What Main sets between the login and New FrmMain, then FrmMain.Init; the aid search
    ''' stays on this machine. The user is alice1, or the super user the login hands on.</summary>
    Friend Shared Function NewMainWindow(Optional aidIP As String = "127.0.0.1", Optional superUser As Boolean = False) As FrmMain
        StartedGlobals.AddUser("alice1", "pw123", "pet", "cat")
        G_Users.CurrentLoginUser = If(superUser, G_SuperUser, G_Users.GetUserInfo("alice1"))
        G_FormLogin = New FrmLogin()
        G_FormLogin.Init()
        G_FormLogin.SetLoginMode(CtlUserInfo.UserInfoDisplayModeEnum.Login)
        G_License = New GSLicense.ClsLicense("")
        G_FormWait = New FrmWaiting()
        G_FormWait.Init()
        G_Points = New ClsDBPoints()
        G_Devices = New ClsDBDevices()
        G_Aids = New ClsDBAids()
        G_Plans = New ClsPlans()
        G_ICamFeatures = New ClsDBICamFeatures()
        G_Config.AidIP = aidIP
        GrantingLicense.Grant(True)
        ' As at a start of the program, the player stand-in's ports are all free: each tile takes one.
        Dim ports = CType(GetType(ClsPlayCtrl).BaseType.GetField("m_Ports", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing), Array)
        Array.Clear(ports, 0, ports.Length)
        Dim frm As New FrmMain()
        frm.Init()
        ' The menu clock stops: its worker, started in a test's last pump, would be left for xunit to wait on.
        frm.CtlMenus1.StopTimer()
        ' A test's window is disposed without the sign-out that closes its aid sockets; each socket's
        ' receive worker would keep a pool thread, and later workers would wait for the pool to grow.
        AddHandler frm.Disposed, Sub() CType(GetType(FrmMain).GetField("_m_Aid", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm), SysAid.ClsAid)?.Close()
        Return frm
    End Function

    <Fact>
    Public Sub InitRunsToTheEndWithItsPages()
        Using frm As FrmMain = NewMainWindow()
            ' Its last step; the timer's first job, CheckCopyright, calls user32 and fails under Mono.
            Assert.True(frm.TmrMain.Enabled)
            frm.TmrMain.Stop()
            Assert.Equal({frm.TpMonitors}, frm.TabMain.TabPages.Cast(Of TabPage)())
            Assert.Equal({frm.TpUserList}, frm.TabUserManager.TabPages.Cast(Of TabPage)())
        End Using
    End Sub

    ''' <summary>Each page the menu's buttons choose is the one shown, in the window on screen.</summary>
    <Fact>
    Public Sub MenuButtonsShowTheirPages()
        Using frm As FrmMain = NewMainWindow()
            frm.TmrMain.Stop()
            frm.Show()
            Dim m = frm.CtlMenus1
            For Each choice In {(m.BtnSystem, frm.TpClientConfig), (m.BtnPlayBack, frm.TpLocalPlayBack), (m.BtnUserManager, frm.TpUserManager),
                              (m.BtnAbout, frm.TpAbout), (m.BtnMonitorPoints, frm.TpMonitors)}
                Click(choice.Item1)
                Application.DoEvents()
                Assert.True(choice.Item2.Visible AndAlso choice.Item2.IsHandleCreated, choice.Item2.Name)
            Next
            Click(m.BtnUserManager)
            LeftClick(m.CtlUserMenus1.CtlPicButton2)
            Assert.True(frm.TpUserInfo.Visible AndAlso frm.CtlUserInfo1.PlPassword1.Visible)
        End Using
    End Sub

    ''' <summary>System settings: a custom preset added with an icon; OK saves it and runs to its end, where
    ''' the main window gives the PTZ page the new preset and shows the saved prompt.</summary>
    <Fact>
    Public Sub ConfigOKSavesAnAddedCustomPresetAndTheMainWindowTakesIt()
        StartedGlobals.ShipIcons()
        Using frm As FrmMain = NewMainWindow()
            frm.TmrMain.Stop()
            Dim cfg = frm.CtlConfig1
            Click(cfg.BtnPresetAdd)
            Click(cfg.FlpPresetImages.Controls("preset_2.png"))
            cfg.CTxtPresetToolTip.Text = "Door"
            Click(cfg.BtnOK)
            Dim saved = New ClsDBPresets().Presets.Single(Function(p) p.PresetTooltip = "Door")
            Assert.Equal(2, saved.PresetImage)
            Dim onPTZ = frm.CtlMenus1.CtlPTZ1.CtlCustomPresets1
            Assert.NotSame(onPTZ.PicBaseImage.Image, CType(onPTZ.Controls(saved.PresetName), MireRen.CtlPicButton).Image)
            Assert.Equal(G_LangWK.GetUnit("forms").GetUnit("FrmMain").GetUnit("msgs").GetUnit("020").GetText(), frm.TsslblMsg.Text)
        End Using
    End Sub

    ''' <summary>A click on a button of a page that is not shown (PerformClick needs it shown).</summary>
    Friend Shared Sub Click(btn As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(btn, {EventArgs.Empty})
    End Sub

    ''' <summary>A left mouse click, for the picture buttons of the sub-menus.</summary>
    Private Shared Sub LeftClick(btn As Control)
        GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
            Invoke(btn, {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
    End Sub

    ''' <summary>Two aid boxes added by hand under a camera on the monitor-points page, each with its MAC
    ''' typed in the form, beside one stored with an empty MAC (as hand-added aids were): after each
    ''' save the live tree keeps both cameras, and the camera's feature window shows every aid.</summary>
    <Fact>
    Public Sub HandAddedAidsShowInTheFeatureWindowAndKeepTheTreeWhole()
        Using frm As FrmMain = NewMainWindow()
            frm.TmrMain.Stop()
            Dim yard As New ClsDBPoints.DBPointInfo With {.PointID = G_Points.GetNewPointID(), .PointName = "Yard"}
            G_Points.Add(yard.PointName, yard)
            For Each name In {"Gate", "Lobby"}
                G_Devices.Add(New ClsDBDevices.DBDeviceInfo With {.DeviceID = G_Devices.GetNewDeviceID(), .DeviceName = name, .PointID = yard.PointID, .DeviceIP = "127.0.0.1", .UserName = "admin", .Password = "pw", .LoginID = -1})
            Next
            Dim gate = G_Devices.GetDevices(yard.PointID).First()
            G_Aids.Add(New ClsDBAids.DBAidInfo With {.AidID = G_Aids.GetNewAidID(), .DeviceID = gate.DeviceID, .AidName = "Old", .AidIP = "127.0.0.1", .AidMAC = "", .UserName = "", .Password = ""})
            frm.InitFeatureForm(gate)
            frm.CtlMonitorPoints1.Init()
            frm.Show()
            Click(frm.CtlMenus1.BtnSystem)
            LeftClick(frm.CtlMenus1.CtlSystemMenus1.CtlPicButton1)

            Dim editor = frm.CtlMonitorPoints1, form = editor.CtlDeviceLoginInfo1
            Dim live = frm.CtlMenus1.CtlMonitorPoints1.TvMonitorPoints
            For Each mac In {"02-00-5E-20-00-01", "02-00-5E-20-00-02"}
                editor.TvMonitorPoints.SelectedNode = editor.TvMonitorPoints.Nodes.Find("Device_Gate", True).Single()
                Click(editor.BtnAddDevice)
                Assert.True(form.PlMAC.Visible)
                form.PlDevName.Controls("CTxtDevName").Text = "Lamp " & mac.Last()
                form.PlMAC.Controls("CTxtMAC").Text = mac
                form.CTxtIP.Text = "127.0.0.1"
                Click(form.BtnOK)
                Assert.Equal({1, 1}, {"Device_Gate", "Device_Lobby"}.Select(Function(n) live.Nodes.Find(n, True).Length))
            Next
            Assert.Equal({"(Old)", "02-00-5E-20-00-01(Lamp 1)", "02-00-5E-20-00-02(Lamp 2)"},
                         live.Nodes.Find("Device_Gate", True).Single().Nodes.Cast(Of TreeNode)().Where(Function(n) n.Name.StartsWith("Aid_")).Select(Function(n) n.Text))
            Assert.Equal({"Old", "Lamp 1", "Lamp 2"}, gate.ICAMFeatureForm.CtlICamFeatures1.TabAids.TabPages.Cast(Of TabPage)().Select(Function(p) p.Text))
            gate.ICAMFeatureForm.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub UserPagesAddAUserAndDeleteTheSelectedOne()
        Using frm As FrmMain = NewMainWindow(), dialogs As New Dialogs()
            frm.TmrMain.Stop()
            Dim users = frm.CtlUsers1, info = frm.CtlUserInfo1
            users.LoadUsers()
            Click(users.BtnUserAdd)
            info.Username = "bob123" : info.Password = "pw1" : info.Password1 = "pw1" : info.Question = "pet" : info.Answer = "dog"
            info.ConfirmClick()
            ' The list gets the user the database now holds, with its new id.
            Dim bob = G_Users.GetUserInfo("bob123")
            users.CurrentSelectedUserID = bob.UserID
            Assert.Equal("bob123", users.CurrentSelectedUserInfo.Username)

            ' Delete asks first; the message box's default answer is Yes.
            Click(users.BtnUserDelete)
            Assert.Equal("bob123", info.Username)
            info.ConfirmClick()
            Assert.False(G_Users.ContainsUsername("bob123"))
            Assert.True(G_Users.ContainsUsername("alice1"))
            Assert.Single(dialogs.Boxes)
        End Using
    End Sub

    ''' <summary>ModMain.LogOff as the menu's log off runs it, logging on again as another user: the
    ''' title is what the copyright check compares.</summary>
    <Fact>
    Public Sub LogOffAndOnAsAnotherUserKeepsTheTitleTheCopyrightCheckWants()
        Using frm As FrmMain = NewMainWindow(), dialogs As New Dialogs()
            frm.TmrMain.Stop()
            StartedGlobals.AddUser("bob123", "pw1", "pet", "dog")
            G_FormMain = frm
            dialogs.When(Of FrmLogin)(Sub(f)
                                          f.CtlUserInfo1.Username = "bob123"
                                          f.CtlUserInfo1.Password = "pw1"
                                          f.BtnLogin.PerformClick()
                                      End Sub)
            LogOff()
            Assert.Equal("bob123", G_Users.CurrentLoginUser.Username)
            Assert.Equal(G_License.CompanyName(G_LangWK.CurrentLangID), frm.Text)
        End Using
    End Sub

    ''' <summary>System settings' Cancel runs CtlConfig.Init again.</summary>
    <Fact>
    Public Sub ConfigCancelShowsTheStoredRecordFormatAndEachAidAddressOnce()
        G_Config.RecordFormat = "ASF"
        Using frm As FrmMain = NewMainWindow()
            frm.TmrMain.Stop()
            Click(frm.CtlConfig1.BtnCancel)
            Assert.Equal("ASF", frm.CtlConfig1.CCboRecordFormat.SelectedValue)
            Dim aidIPs = frm.CtlConfig1.CCboAidIPSelect.Items.Cast(Of Object)().Select(Function(i) i.ToString()).ToList()
            Assert.NotEmpty(aidIPs)
            Assert.Equal(aidIPs.Distinct(), aidIPs)
        End Using
    End Sub

    ''' <summary>The super user's OK with the SDK's file size box left blank still runs to its end.</summary>
    <Fact>
    Public Sub SuperUsersConfigOKWithABlankFileSizeRunsToItsEnd()
        Using frm As FrmMain = NewMainWindow(superUser:=True)
            frm.TmrMain.Stop()
            frm.CtlConfig1.CTxtFileSize.Text = ""
            Click(frm.CtlConfig1.BtnOK)
            Assert.Equal(G_LangWK.GetUnit("forms").GetUnit("FrmMain").GetUnit("msgs").GetUnit("020").GetText(), frm.TsslblMsg.Text)
        End Using
    End Sub

End Class
