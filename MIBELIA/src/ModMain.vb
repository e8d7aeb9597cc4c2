' Starts and hosts the desktop application. Main creates the license, applies a pending reset
' marker, opens or creates the local database, runs upgrade scripts, loads languages, checks for a
' second instance and administrator rights, starts the capture driver installers, and then shows
' the login and main forms. The module-level G_ fields hold shared objects that Main fills in a
' fixed order, so later steps depend on earlier ones: G_Log and G_Config before any logging,
' G_LangWK before any localized message, and G_Devices before the network check. Device helpers
' log in to network cameras through the ClsHCNet wrapper, set its recording split size, and poll
' reachability and text overlays on a background worker. The remaining routines manage driver
' services, read a PE linker timestamp and hash window icons.
Option Compare Text

Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Security.Principal
Imports Microsoft.Win32
Imports NorneTia
Imports MireRen.ModAppCtl

Public Module ModMain

	Public Const G_UDP_LISTEN_PORT As Integer = 26177
	Public Const G_UDP_TARGET_PORT As Integer = 17166

	Public G_VERSION As String

	Public G_MSG_TITLE As String
	Public G_APP_NAME As String
	Public G_License As ClsLicense


	''' <summary>
	''' Filled in Main with a fixed name and UserID -888 instead of being read from the database.
	''' </summary>
	Public G_SuperUser As ClsDBUsers.DBUserInfo

	Public G_FormLogin As FrmLogin
	Public G_FormMain As FrmMain

	Public G_FormWait As FrmWaiting

	Public G_DBWorker As GSDBLib.ClsDBWorker


	Public G_Config As ClsDBConfig

	Public G_Log As NorneTia.ClsLog


	Public G_Points As ClsDBPoints

	Public G_Devices As ClsDBDevices

	Public G_Aids As ClsDBAids

	Public G_Users As ClsDBUsers

	Public G_Presets As ClsDBPresets

	Public G_OSDs As ClsDBOSDs


	Public G_LangWK As GSLang.ClsLangWorker

	Public G_Plans As ClsPlans

	Public G_ICamFeatures As ClsDBICamFeatures

	''' <summary>
	''' Keyed by DeviceID. DeviceNetworkCheck reports a reachable IPC or AID device found here as
	''' Connected, and reports an ICAM or CNICAM device found here as Connected without opening it.
	''' </summary>
	Public G_ConnectingDevices As Dictionary(Of Integer, Integer)

	Public G_RecordingDevices As Dictionary(Of Integer, ClsDBDevices.DBDeviceInfo)

	Public G_PictureSavingDevices As Dictionary(Of Integer, ClsDBDevices.DBDeviceInfo)

	Public G_PicHConfig As Dictionary(Of Integer, Integer)

	Public G_DisDeviceInfos As Dictionary(Of Integer, ClsDBDevices.DBDeviceInfo)

	Public G_OSDEditing As Dictionary(Of Integer, Integer)

	Public G_RecSaveAsSettingUp As Dictionary(Of Integer, Integer)

	''' <summary>
	''' IPv4 addresses of this machine, filled by InitHost.
	''' </summary>
	Public G_Host As List(Of String)

	Public G_SysInfo As NorneTia.ClsComputer.ClsSystemInfo
	''' <summary>
	''' False until the first background DeviceNetworkCheck completes; while it is false, that check
	''' also logs in to and preloads online devices.
	''' </summary>
	Public G_IPCNetworkInitialized As Boolean

	''' <summary>
	''' Evaluated when the module is first used, so it points at the Data folder beside the
	''' executable.
	''' </summary>
	Public G_DataDirPath As String = Application.StartupPath & "\Data"

#Region "Win32"
	<DllImport("user32.dll", EntryPoint:="SendMessage")>
	Private Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
	End Function

	<DllImport("user32.dll", EntryPoint:="GetClassLongPtr")>
	Public Function GetClassLongPtr(ByVal hWnd As IntPtr, ByVal nIndex As Integer) As IntPtr
	End Function
#End Region

	''' <summary>
	''' Loads system information off the UI thread; LogIn prints it only if this worker has already
	''' set G_SysInfo.
	''' </summary>
	Dim WithEvents m_BWLoadSysInfo As BackgroundWorker

	<STAThread>
	Public Sub Main()
		Dim sw As System.Diagnostics.Stopwatch = New Stopwatch()
		Dim ps As WindowsPrincipal
		ps = New WindowsPrincipal(WindowsIdentity.GetCurrent())

		Dim m_SQL As String = ""
		Dim dbNewVer As Boolean = False

		Dim newFilePath As String = Application.StartupPath & "\vmsadmin.new"
		Dim newLanguageId As Integer = -1

		G_License = New ClsLicense("2N1kpxV6O6NyIIvAcaKIgw==")
		G_VERSION = Assembly.GetExecutingAssembly().GetName().Version.ToString()
		G_APP_NAME = G_License.ProductName

		' A vmsadmin.new marker beside the executable requests a fresh database and optionally a
		' new UI language. Deleting data.db sends startup into the creation branch below, which
		' rebuilds the database from the table scripts.
		If ExistsFile(newFilePath) Then
			If ExistsFile(G_DataDirPath & "\data.db") Then
				DeleteFile(G_DataDirPath & "\data.db")
			End If

			Try
				Dim lines As String() = File.ReadAllLines(newFilePath)

				For Each line As String In lines
					Dim trimmedLine As String = line.Trim()
					If trimmedLine.StartsWith("UILanguage=", StringComparison.OrdinalIgnoreCase) Then
						' Example: a line "UILanguage= 2 " gives 2. A non-numeric value throws,
						' the exception is swallowed, and newLanguageId stays -1, so no language
						' change is applied.
						newLanguageId = CInt(trimmedLine.Substring("UILanguage=".Length).Trim())
						Exit For
					End If
				Next
			Catch
				' ignore
			End Try

			' The marker is removed even when reading it failed, so the reset is applied once.
			DeleteFile(newFilePath)

		End If

#If NETFRAME <> 2 Then
		Application.EnableVisualStyles()
		Application.SetCompatibleTextRenderingDefault(False)
#End If
		G_SuperUser = New ClsDBUsers.DBUserInfo()
		G_SuperUser.Username = "vmsadmin"
		G_SuperUser.UserID = -888
		G_SuperUser.Password = "<SUPERUSER_PASSWORD>"
		' The waiting form is shown first so the progress messages below are visible during the
		' slow steps.
		G_FormWait = New FrmWaiting()
		G_FormWait.TopMost = True
		G_FormWait.Init()
		G_FormWait.Show()
		G_FormWait.SetTitle(G_APP_NAME & " initialization, please wait...")
		G_FormWait.SetMsg("Initializing database...")
		G_FormWait.ProgressValue = 0


		If ExistsFile(G_DataDirPath & "\data.db") Then
			G_DBWorker = New GSDBLib.ClsDBWorker(G_DataDirPath & "\data.db")
			G_FormWait.SetMsg("Initialize database completed!")
		Else
			G_DBWorker = New GSDBLib.ClsDBWorker()
			' A log is needed here because InitConfig, which normally creates G_Log, runs only
			' after the database exists; InitConfig later replaces this instance.
			G_Log = New NorneTia.ClsLog()
			G_Log.Init(G_DataDirPath & "\Logs", Application.ProductName)
			G_Log.WriteLog("Create Database " & G_DataDirPath & "\data.db")
			G_DBWorker.CreateDB(G_DataDirPath & "\data.db")
			G_DBWorker.ConnectionDB(G_DataDirPath & "\data.db")
			' Each file in Script\table runs as one SQL batch; a failing script is logged and the
			' remaining scripts still run.
			If ExistsDirectory(G_DataDirPath & "\Script\table") Then
				Dim dbscripts As String() = Directory.GetFiles(G_DataDirPath & "\Script\table")
				For Each dbscript As String In dbscripts
					Try
						G_Log.WriteLog("Execute script " & dbscript)
						m_SQL = My.Computer.FileSystem.ReadAllText(dbscript, System.Text.Encoding.UTF8)
						G_DBWorker.ExecuteNonQuery(m_SQL)
					Catch ex As Exception
						G_Log.WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name & " Exception:" & ex.Message)
					End Try
				Next
			End If
			G_FormWait.SetMsg("Initialize database completed!")
		End If
		' G_Config needs the open database, and from this point G_Log writes to the log folder
		' that G_Config supplies.
		InitConfig()

		G_Log.WriteLog("UW VMS Version:" & vbTab & G_VERSION)

		m_BWLoadSysInfo = New BackgroundWorker()
		' Started early so the machine details can be ready by the time LogIn prints them; nothing
		' waits for this worker.
		m_BWLoadSysInfo.RunWorkerAsync()

		If ExistsDirectory(G_DataDirPath & "\Script\upgrade") Then
			G_Log.WriteLog("Exists upgrade, begin execute script file.")
			Dim dbscripts As String() = Directory.GetFiles(G_DataDirPath & "\Script\upgrade")
			For Each dbscript As String In dbscripts
				Try
					Dim file As IO.FileInfo = New IO.FileInfo(dbscript)
					' File names start with an eight-character key, compared as text with the last
					' applied key (Option Compare Text makes the comparison case-insensitive).
					' Example: with LastUpgrade "A0000005", a file starting "A0000006" runs and
					' LastUpgrade becomes "A0000006", while "A0000004" is skipped. Later files are
					' compared with the updated value, and a script that throws leaves LastUpgrade
					' unchanged.
					If Mid(file.Name, 1, 8) > G_Config.LastUpgrade Then
						G_Log.WriteLog("Execute script " & dbscript)
						m_SQL = My.Computer.FileSystem.ReadAllText(dbscript, System.Text.Encoding.UTF8)
						G_DBWorker.ExecuteNonQuery(m_SQL)
						G_Config.LastUpgrade = Mid(file.Name, 1, 8)
						dbNewVer = True
					End If
				Catch ex As Exception
					G_Log.WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name & " Exception:" & ex.Message)
				End Try
			Next
		End If

		' Configuration is saved only when a script ran or the marker carried a language; this
		' save is also what stores the advanced LastUpgrade.
		If dbNewVer OrElse newLanguageId <> -1 Then
			G_Log.WriteLog("Upgraded:" & IIf(dbNewVer, "True", "False") & ",langNew:" & CStr(newLanguageId))

			If newLanguageId <> -1 Then
				G_Config.CurrentLangID = newLanguageId
			End If

			G_Config.SaveConfig()
			G_Log.WriteLog("Run G_Config.SaveConfig() completed!")

		End If


		' lang.db is required: without it the process ends, because every later localized message
		' reads G_LangWK.
		If ExistsFile(G_DataDirPath & "\lang.db") Then
			G_Log.WriteLog("Exists lang.db, initializing multilingual.")
			G_FormWait.SetMsg("Initializing multilingual...")
			sw.Start()
			G_LangWK = New GSLang.ClsLangWorker(G_DataDirPath & "\lang.db")
			G_LangWK.CurrentLangID = G_Config.CurrentLangID
			sw.Stop()
			G_Log.WriteLog("New G_LangWK elapsed:" & sw.ElapsedMilliseconds & "ms")

			G_MSG_TITLE = G_License.CompanyName(G_LangWK.CurrentLangID)

			' The control library keeps its own reference, so both must point at the same worker.
			MireRen.ModAppCtl.G_LangWK = G_LangWK
			G_FormWait.SetLang()
		Else
			MessageBox.Show("Application lang.db dependency is missing, please reinstall!")
			End
		End If

		' GetProcessesByName includes this process, so an upper bound above 0 means at least one
		' other copy is running. Example: one other copy gives two entries and UBound 1, so this
		' copy exits. The message comes from G_LangWK, which is why this check follows the
		' language load.
		If UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) > 0 Then
			SysMsgBox(Replace(G_LangWK.GetUnit("msgs").GetUnit("00038").GetText(), "#x#", G_APP_NAME), vbInformation, G_MSG_TITLE)
			End
		End If

		' Without administrator rights, and without a dev.config file, the program relaunches
		' itself with the runas verb and ends. If that launch throws, for instance because
		' elevation was declined, a message is shown and startup continues without elevation.
		If Not ps.IsInRole(WindowsBuiltInRole.Administrator) AndAlso Not ExistsFile(Application.StartupPath & "\dev.config") Then
			Dim psi As ProcessStartInfo = New ProcessStartInfo()
			psi.UseShellExecute = True
			psi.FileName = Application.ExecutablePath()
			psi.Verb = "runas"
			Try
				Process.Start(psi)
				End
			Catch ex As Exception
				MessageBox.Show("This application must be run as an administrator" & vbCrLf & ex.Message)
			Finally

			End Try
		End If

		sw.Restart()
		' Both driver routines start external processes and do not wait for them to finish.
		InstallNPF()
		sw.Stop()
		G_Log.WriteLog("InstallNPF elapsed:" & sw.ElapsedMilliseconds & "ms")

		sw.Restart()
		InstallMvGigeLWF()
		sw.Stop()
		G_Log.WriteLog("InstallMvGigeLWF elapsed:" & sw.ElapsedMilliseconds & "ms")

		G_Log.WriteLog(Application.ProductName & " Start running...")

		' G_Users must exist before LogIn, which reads CurrentLoginUser when it writes the session
		' banner.
		G_Users = New ClsDBUsers()
		G_Presets = New ClsDBPresets()
		G_OSDs = New ClsDBOSDs()

		InitHost()

		' Hidden so the topmost waiting form does not cover the camera SDK setup or the login
		' dialog.
		G_FormWait.Visible = False

		InitMvCamCtrl()
		' InitChinaVision passes the current language ID, so it must run after G_LangWK is set up.
		InitChinaVision()

		If LogIn() Then
			G_FormWait.SetMsg(G_LangWK.GetUnit("msgs").GetUnit("00011").GetText())
			' After a successful login the SDKs are set up and then the database-backed
			' collections are loaded. G_Devices must be filled before m_BWNetwork starts, because
			' DeviceNetworkCheck locks and copies it.
			InitSadpSDK()
			InitHCNetSDK()
			G_Points = New ClsDBPoints()
			G_Log.WriteLog("New ClsDBPoints done")
			G_Devices = New ClsDBDevices()
			G_Log.WriteLog("New ClsDBDevices done")
			G_Aids = New ClsDBAids()
			G_Log.WriteLog("New ClsDBAids done")
			G_Plans = New ClsPlans()
			G_Log.WriteLog("New ClsPlans done")
			G_ICamFeatures = New ClsDBICamFeatures()
			G_Log.WriteLog("New ClsDBICamFeatures done")

			' Reset before the worker starts so that its first DeviceNetworkCheck performs the
			' preload logins.
			G_IPCNetworkInitialized = False

			m_BWNetwork = New BackgroundWorker
			m_BWNetwork.RunWorkerAsync()

			G_FormWait.Visible = True
			G_FormWait.ProgressValue += 3
			' Pumps messages so the waiting form repaints its progress before the long FrmMain
			' construction.
			Application.DoEvents()

			G_Log.WriteLog("Preparing for New FrmMain")
			Dim showFrmWaiting = True
			Try
				sw.Restart()
				G_FormMain = New FrmMain()
				sw.Stop()
				G_Log.WriteLog("New FrmMain elapsed:" & sw.ElapsedMilliseconds & "ms")

				G_FormWait.ProgressValue += 7

				G_FormMain.StartPosition = FormStartPosition.CenterScreen

				sw.Restart()
				G_FormMain.Init()
				sw.Stop()
				G_Log.WriteLog("New FrmMain Init elapsed:" & sw.ElapsedMilliseconds & "ms")
				sw = Nothing

				' Runs the message loop and blocks until the main form closes.
				Application.Run(G_FormMain)
			Catch ex As Exception
				G_Log.WriteLog(ex.Message)
				' Main returns next: let the log's worker write this line first (its completion needs this thread's messages).
				Do While G_Log.IsBusy
					Application.DoEvents()
				Loop
			End Try
		Else
			' A cancelled or failed login removes the npf service, if this installation registered
			' it, and then terminates the process.
			UninstallNPF()
			G_FormWait.Close()
			G_FormWait = Nothing
			End
		End If
	End Sub
	Private Function InitHost() As Boolean
		' Resolves this machine's own host name and keeps only entries whose address family name
		' is "InterNetwork", so IPv6 addresses are dropped. Resolution errors propagate to Main.
		Dim ipHostEntryInstance As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName())

		G_Host = New List(Of String)()

		For Each ipAddressInstance As System.Net.IPAddress In ipHostEntryInstance.AddressList

			If ipAddressInstance.AddressFamily.ToString() = "InterNetwork" Then
				G_Host.Add(ipAddressInstance.ToString())
			End If

		Next

		Return True
	End Function

	''' <summary>
	''' Returns False when the configuration or the log cannot be created; the exception message is
	''' written to the log before returning.
	''' </summary>
	Private Function InitConfig() As Boolean
		Try
			G_Config = New ClsDBConfig()
			G_FormWait.SetMsg("Initializing configuration...")
			G_Log = New NorneTia.ClsLog()
			G_Log.Init(G_Config.LogFolder, Application.ProductName)
			G_FormWait.SetMsg("Initialization configuration completed!")
		Catch ex As Exception
			G_Log.WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name & " Exception:" & ex.Message)
			Return False
		End Try

		Return True
	End Function

	Public Function LogIn() As Boolean

		G_Log.WriteLog("Begin to New FrmLogin")
		Try
			' A new login form is built on each call, so LogOff also gets a fresh dialog.
			G_FormLogin = New FrmLogin()
		Catch ex As Exception
			G_Log.WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name & " Exception:" & ex.Message)
			Return False
		End Try
		G_Log.WriteLog("Begin to G_FormLogin.Init")
		G_FormLogin.Init()
		G_Log.WriteLog("Begin to G_FormLogin.SetLoginMode")
		G_FormLogin.SetLoginMode(CtlUserInfo.UserInfoDisplayModeEnum.Login)
		' AutoLogin is tried first, and the dialog appears only when it returns False; success on
		' either path makes LogIn return True.
		If G_FormLogin.AutoLogin() OrElse G_FormLogin.ShowDialog() = DialogResult.OK Then
			' The banner is skipped when the system-info worker has not finished or has failed,
			' because G_SysInfo is still Nothing in those cases.
			If G_SysInfo IsNot Nothing Then
				G_Log.WriteLog(StrDup(64, "*"))
				G_Log.WriteLog("Login Time:" & vbTab & ClsUtility.Date2yyyyMMddHHmmssDisplay(Now()))
				G_Log.WriteLog("UW VMS Version:" & vbTab & G_VERSION)
				G_Log.WriteLog("UW VMS User Name:" & vbTab & G_Users.CurrentLoginUser.Username)
				G_Log.WriteLog(StrDup(64, "*"))
				G_Log.WriteLog("Machine Name:" & vbTab & G_SysInfo.OS.MachineName)
				G_Log.WriteLog("OS Name:" & vbTab & G_SysInfo.OS.Caption)
				G_Log.WriteLog("OS Version:" & vbTab & G_SysInfo.OS.Version)
				G_Log.WriteLog("OS Architecture:" & vbTab & G_SysInfo.OS.OSArchitecture)
				G_Log.WriteLog("User Name:" & vbTab & G_SysInfo.OS.UserName)
				G_Log.WriteLog("User Domain Name:" & vbTab & G_SysInfo.OS.UserDomainName)
				For Each cpu As NorneTia.ClsComputer.ClsCpuInfo In G_SysInfo.CPU
					G_Log.WriteLog("CPU:" & vbTab & cpu.Name)
				Next
				G_Log.WriteLog("RAM:" & vbTab & G_SysInfo.Memory.TotalMB & " MB")
				For Each nwinfo As NorneTia.ClsComputer.ClsNetworkInfo In G_SysInfo.Network
					G_Log.WriteLog("Network Name:" & vbTab & nwinfo.Name)
					G_Log.WriteLog(vbTab & "MAC:" & vbTab & nwinfo.MAC)
					G_Log.WriteLog(vbTab & "Speed:" & vbTab & nwinfo.Speedbps)
				Next
			End If

			Return True
		End If
		Return False
	End Function

	Public Sub LogOff()
		' Both forms are hidden while the login dialog is open. On success the main form is
		' refreshed for the new user's title and language and shown again; otherwise the process
		' ends.
		G_FormMain.Visible = False
		G_FormWait.Visible = False

		AddUserAct(4, G_Users.CurrentLoginUser.UserID, G_Users.CurrentLoginUser.Username, G_Users.CurrentLoginUser.Password)
		If LogIn() Then
			G_FormMain.SetTitle()
			G_FormMain.SetLang()
			G_FormMain.Show()
		Else
			AddUserAct(5, G_Users.CurrentLoginUser.UserID, G_Users.CurrentLoginUser.Username, G_Users.CurrentLoginUser.Password)
			G_FormWait.Close()
			G_FormWait = Nothing
			End
		End If
	End Sub

	Public Function InitSadpSDK() As Integer
		Dim sw As System.Diagnostics.Stopwatch = New Stopwatch()
		sw.Start()
		Try
			' Builds the XML switch file written into the SadpSDK folder. It sets log level 3, a
			' sadp subfolder under the configured log folder, and paths to the bundled crypto and
			' SSL libraries.
			Dim strLog As String = "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbCrLf
			strLog += "<SdkLog>" & vbCrLf
			strLog += "<logLevel>3</logLevel>" & vbCrLf
			strLog += "<logDirectory>" & G_Config.LogFolder & "\sadp</logDirectory>" & vbCrLf
			strLog += "<autoDelete>true</autoDelete>" & vbCrLf
			strLog += "<cryptoPath>" & Application.StartupPath & "\SadpSDK\libcrypto-1_1-x64.dll</cryptoPath>" & vbCrLf
			strLog += "<sslPath>" & Application.StartupPath & "\SadpSDK\libssl-1_1-x64.dll</sslPath>" & vbCrLf
			strLog += "<pcap>true</pcap>" & vbCrLf
			strLog += "</SdkLog>" & vbCrLf

			Dim bRet As Boolean = ClsSADP.SADP_SetLogToFile(3, G_Config.LogFolder, False)
			' The file is overwritten on each start (append is False), so manual edits to it do
			' not survive a restart.
			My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\SadpSDK\HCSadpSDK_Log_Switch.xml", strLog, False, System.Text.Encoding.UTF8)
			Return 1
		Catch ex As Exception
			G_Log.WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name & " Exception:" & ex.Message)
			Return 0
		Finally
			' Finally runs after either Return, so the elapsed time is logged on both success and
			' failure.
			sw.Stop()
			G_Log.WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name & " elapsed:" & sw.ElapsedMilliseconds & "ms")
		End Try
	End Function

	Public Function InitMvCamCtrl() As Integer
		Dim sw As System.Diagnostics.Stopwatch = New Stopwatch()
		sw.Start()
		Try
			' Loads the SDK from the bundled folder and then enumerates devices; any exception
			' gives 0 instead of stopping startup.
			ClsMvCamCtrl.CallSDKFunction(Application.StartupPath & "\MvCamCtrlSDK")
			ClsMvCamCtrl.EnumDevices()
			Return 1
		Catch ex As Exception
			G_Log.WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name & " Exception:" & ex.Message)
			Return 0
		Finally
			sw.Stop()
			G_Log.WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name & " elapsed:" & sw.ElapsedMilliseconds & "ms")
		End Try
	End Function

	Public Function InitChinaVision() As Integer
		Dim sw As System.Diagnostics.Stopwatch = New Stopwatch()
		sw.Start()
		Try
			ClsChinaVision.CameraSdkInit(G_LangWK.CurrentLangID)
			ClsChinaVision.EnumDevices()
			Return 1
		Catch ex As Exception
			G_Log.WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name & " Exception:" & ex.Message)
			Return 0
		Finally
			sw.Stop()
			G_Log.WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name & " elapsed:" & sw.ElapsedMilliseconds & "ms")
		End Try
	End Function

	Public Function InitHCNetSDK() As Integer
		Dim sw As System.Diagnostics.Stopwatch = New Stopwatch()
		sw.Start()
		Try
			' If NET_DVR_Init returns False, a message box is shown and 0 is returned; the log
			' level and folder are set only after a successful init.
			Dim bRet As Boolean = ClsHCNet.NET_DVR_Init()
			If bRet Then
				ClsHCNet.NET_DVR_SetLogToFile(3, G_Config.LogFolder, True)

				Dim dwSize As Integer = Marshal.SizeOf(GetType(ClsHCNet.NET_DVR_LOCAL_GENERAL_CFG))
				Dim strLocalCfgInfo As New ClsHCNet.NET_DVR_LOCAL_GENERAL_CFG
				Dim ptrLocalCfgInfo As IntPtr = Marshal.AllocHGlobal(dwSize)
				' RecordMode Size uses RecordDuration as the split size. Any other mode splits at 100
				' * 1024 * 1024 = 104857600 bytes.
				If G_Config.RecordMode = RecordModeEnum.Size Then
					SetRecordFileSize(CULng(G_Config.RecordDuration))
				Else
					SetRecordFileSize(100 * 1024 * 1024)
				End If

				Return 1
			Else
				MessageBox.Show("NET_DVR_Init error!")
				Return 0
			End If
		Catch ex As Exception
			G_Log.WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name & " Exception:" & ex.Message)
			Return 0
		Finally
			sw.Stop()
			G_Log.WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name & " elapsed:" & sw.ElapsedMilliseconds & "ms")
		End Try
	End Function

	''' <summary>
	''' Can be called from a worker thread: SetMsg is marshalled to the waiting form's thread with
	''' Invoke when needed, and progress then advances by 20.
	''' </summary>
	Private Sub InitHCNetSDKCompleted()
		Dim str As String = G_LangWK.GetUnit("msgs").GetUnit("00012").GetText()
		If G_FormWait.InvokeRequired Then
			G_FormWait.Invoke(New FrmWaiting.SetMsgDelegate(AddressOf FrmWaiting.SetMsg), str)
		Else
			G_FormWait.SetMsg(G_LangWK.GetUnit("msgs").GetUnit("00012").GetText())
		End If
		Application.DoEvents()
		G_FormWait.ProgressValue += 20
	End Sub

	''' <summary>
	''' Stops and clears the SADP SDK before the network SDK cleanup; the return value reflects
	''' NET_DVR_Cleanup alone.
	''' </summary>
	Public Function DisposeHCNetSDK() As Boolean
		ClsSADP.SADP_Stop()
		ClsSADP.SADP_Clearup()

		Dim bRet As Boolean = ClsHCNet.NET_DVR_Cleanup()
		GC.Collect()
		Return bRet
	End Function

	''' <summary>
	''' Read-modify-write of the SDK's local general configuration. The current structure is read
	''' into an unmanaged buffer, splitting is turned on (byNotSplitRecordFile 0) with the new size,
	''' and the structure is written back. Returns False without writing anything if the read fails.
	''' Example: InitHCNetSDK passes 104857600 to split recordings into 100 MB files.
	''' </summary>
	Public Function SetRecordFileSize(ByVal fileSize As ULong) As Boolean
		Dim dwSize As Integer = Marshal.SizeOf(GetType(ClsHCNet.NET_DVR_LOCAL_GENERAL_CFG))
		Dim strLocalCfgInfo As ClsHCNet.NET_DVR_LOCAL_GENERAL_CFG
		Dim ptrLocalCfgInfo As IntPtr = Marshal.AllocHGlobal(dwSize)

		Dim bRet As Boolean = ClsHCNet.NET_DVR_GetSDKLocalCfg(17, ptrLocalCfgInfo)
		If bRet Then
			strLocalCfgInfo = CType(Marshal.PtrToStructure(ptrLocalCfgInfo, GetType(ClsHCNet.NET_DVR_LOCAL_GENERAL_CFG)), ClsHCNet.NET_DVR_LOCAL_GENERAL_CFG)
			strLocalCfgInfo.byNotSplitRecordFile = 0
			strLocalCfgInfo.i64FileSize = fileSize
			Marshal.StructureToPtr(strLocalCfgInfo, ptrLocalCfgInfo, False)
			bRet = ClsHCNet.NET_DVR_SetSDKLocalCfg(17, ptrLocalCfgInfo)
		End If

		Return bRet
	End Function

	''' <summary>
	''' Logs in with the device's stored address and credentials and stores the login ID and device
	''' info back into devInfo, which is passed ByRef. It then queries the device configuration to
	''' fill TotalChannel, which is set to 0 if the query fails. Returns the login ID, which is
	''' negative on failure.
	''' </summary>
	Public Function HCLoginDevice(ByRef devInfo As ClsDBDevices.DBDeviceInfo, Optional ByRef errorMsg As String = "") As Integer
		With devInfo
			.LoginID = HCLoginDevice(.DeviceIP, .DevicePort, .UserName, .Password, .DeviceInfoV40, errorMsg)

			Dim dwReturn As UInteger = 0
			Dim strNetworkInfo As New ClsHCNet.NET_DVR_DEVICECFG_V40()
			Dim dwNetowrkInfoSize As Integer = Marshal.SizeOf(strNetworkInfo)
			Dim ptrNetworkInfo As IntPtr = Marshal.AllocHGlobal(dwNetowrkInfoSize)
			If ClsHCNet.NET_DVR_GetDVRConfig(.LoginID, 1100, -1, ptrNetworkInfo, CType(dwNetowrkInfoSize, UInteger), dwReturn) Then
				strNetworkInfo = CType(Marshal.PtrToStructure(ptrNetworkInfo, GetType(ClsHCNet.NET_DVR_DEVICECFG_V40)), ClsHCNet.NET_DVR_DEVICECFG_V40)
				.TotalChannel = strNetworkInfo.byChanNum
			Else
				.TotalChannel = 0
			End If
			' The buffer is released whether or not the query succeeded.
			Marshal.FreeHGlobal(ptrNetworkInfo)
		End With
		Return devInfo.LoginID
	End Function

	''' <summary>
	''' Performs a synchronous login through NET_DVR_Login_V40. Strings are encoded with the system
	''' default code page into zero-filled fixed buffers: New Byte(128) holds 129 bytes and New
	''' Byte(63) holds 64, and a longer value makes CopyTo throw. Returns the SDK login ID, or a
	''' negative value with errorMsg set.
	''' </summary>
	Public Function HCLoginDevice(ByVal ip As String, ByVal port As Integer, ByVal username As String, ByVal password As String,
								  ByRef deviceInfo As ClsHCNet.NET_DVR_DEVICEINFO_V40, Optional ByRef errorMsg As String = "") As Integer

		Dim b_sw As New System.Diagnostics.Stopwatch
		Dim d_sw As New Dictionary(Of String, Long)
		Dim strLoginInfo As ClsHCNet.NET_DVR_USER_LOGIN_INFO
		Dim m_DevLoginID As Integer = -1
		b_sw.Start()
		With strLoginInfo

			Dim strDeviceIP As Byte() = Text.Encoding.Default.GetBytes(ip)
			.sDeviceAddress = New Byte(128) {}
			strDeviceIP.CopyTo(.sDeviceAddress, 0)

			Dim strUserName As Byte() = Text.Encoding.Default.GetBytes(username)
			.sUserName = New Byte(63) {}
			strUserName.CopyTo(.sUserName, 0)

			Dim strPassword As Byte() = Text.Encoding.Default.GetBytes(password)
			.sPassword = New Byte(63) {}
			strPassword.CopyTo(.sPassword, 0)

			.wPort = CUShort(port)

			.bUseAsynLogin = False 'Synchronized login

		End With

		deviceInfo = New ClsHCNet.NET_DVR_DEVICEINFO_V40()
		' d_sw collects per-phase timings: Init covers building the buffers and Login covers the
		' SDK call.
		d_sw.Add("Init", b_sw.ElapsedMilliseconds)
		b_sw.Restart()
		m_DevLoginID = ClsHCNet.NET_DVR_Login_V40(strLoginInfo, deviceInfo)
		d_sw.Add("Login", b_sw.ElapsedMilliseconds)
		b_sw.Stop()

		' Known SDK error codes map to localized texts from the msgs unit; any other code falls
		' back to the SDK's own error message.
		If m_DevLoginID < 0 Then
			Dim ErrorCode = ClsHCNet.NET_DVR_GetLastError()
			If ErrorCode = 1 Then
				errorMsg = G_LangWK.GetUnit("msgs").GetUnit("00034").GetText()
			ElseIf ErrorCode = 7 Then
				errorMsg = G_LangWK.GetUnit("msgs").GetUnit("00040").GetText()
			ElseIf ErrorCode = 9 Then
				errorMsg = G_LangWK.GetUnit("msgs").GetUnit("00041").GetText()
			ElseIf ErrorCode = 10 Then
				errorMsg = G_LangWK.GetUnit("msgs").GetUnit("00043").GetText()
			ElseIf ErrorCode = 11 Then
				errorMsg = G_LangWK.GetUnit("msgs").GetUnit("00042").GetText()
			Else
				errorMsg = ClsHCNet.NET_DVR_GetLastErrorMsg()
			End If

		Else

		End If
		Return m_DevLoginID
	End Function

	''' <summary>
	''' loginID is reset to -1 only on success, so callers that test LoginID &lt; 0 to mean logged
	''' out still see the handle when the logout fails.
	''' </summary>
	Public Function HCLogoutDevice(ByRef loginID As Integer, Optional ByRef errorMsg As String = "") As Boolean
		If Not ClsHCNet.NET_DVR_Logout(loginID) Then
			errorMsg = ClsHCNet.NET_DVR_GetLastErrorMsg()
			Return False
		Else
			loginID = -1
			Return True
		End If
	End Function

#Region "Network check"

	Private WithEvents m_BWNetwork As BackgroundWorker

	''' <summary>
	''' Returns a copy of all devices with refreshed DeviceStatus, OSD lists and login state;
	''' G_Devices itself is not written. It runs three passes: a parallel reachability probe for IPC
	''' and AID devices, a sequential preload pass done only before G_IPCNetworkInitialized is set,
	''' and a parallel pass that reads overlays from IPC cameras and opens industrial cameras.
	''' </summary>
	Public Function DeviceNetworkCheck() As ClsDBDevices.DBDeviceInfo()

		Dim m_NWCheckedDevices As ClsDBDevices.DBDeviceInfo()
		Dim devicesOnline As List(Of ClsDBDevices.DBDeviceInfo) = New List(Of ClsDBDevices.DBDeviceInfo)()

		' The lock is held only for the copy, so the slow network probes below do not block other
		' code that uses G_Devices.
		SyncLock G_Devices
			ReDim m_NWCheckedDevices(G_Devices.Devices.Count - 1)
			G_Devices.Devices.CopyTo(m_NWCheckedDevices, 0)
		End SyncLock

		' Iterations run concurrently, so reachable devices that are not already connecting are
		' added to devicesOnline under a lock.
		Parallel.For(0, m_NWCheckedDevices.Length,
		Sub(i)
			Dim devInfo As ClsDBDevices.DBDeviceInfo = m_NWCheckedDevices(i)
			If devInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.IPC OrElse devInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.AID Then

				If NorsaLia.ModNetwork.CheckDeviceOnline(devInfo.DeviceIP) Then
					If G_ConnectingDevices IsNot Nothing AndAlso G_ConnectingDevices.ContainsKey(devInfo.DeviceID) Then
						devInfo.DeviceStatus = ClsDBDevices.DeviceStatusEnum.Connected
					Else
						devInfo.DeviceStatus = ClsDBDevices.DeviceStatusEnum.Online
						SyncLock devicesOnline
							devicesOnline.Add(devInfo)
						End SyncLock
					End If
				Else
					devInfo.DeviceStatus = ClsDBDevices.DeviceStatusEnum.Offline
				End If
				' Each iteration writes only to its own slot, so the array needs no lock.
				m_NWCheckedDevices(i) = devInfo

			End If
			End Sub)

		' Runs until the first background check finishes. With Preload on, each online device
		' without a login is logged in, a sub-stream preview on channel 1 is opened and stopped at
		' once, and ONVIF and CGI clients are created; each client is left Nothing if its
		' constructor throws.
		If Not G_IPCNetworkInitialized Then

			For Each inst In devicesOnline
				If G_Config.Preload = True Then
					If inst.LoginID < 0 Then
						If inst.DeviceStatus = ClsDBDevices.DeviceStatusEnum.Online Then

							G_Log.WriteLog("Init HCLoginDevice for device:" & inst.DeviceID & "," & inst.DeviceIP)
							Dim errMsg As String = ""
							HCLoginDevice(inst, errMsg)
							G_Log.WriteLog("Init HCLoginDevice for device:" & inst.DeviceID & "," & inst.DeviceIP & " Completed")

							If inst.LoginID >= 0 Then
								Dim strPreview = New ClsHCNet.NET_DVR_PREVIEWINFO()
								Dim i = -1
								strPreview.dwStreamType = 1                             '码流类型，0-主码流，1-子码流，2-码流3，3-码流4
								strPreview.dwLinkMode = 4                             'TCP(0)-UDP(1)-多播(2)- 字符串(4)
								strPreview.lChannel = Int16.Parse("1")    '预览通道号
								strPreview.bBlocked = True
								strPreview.dwDisplayBufNum = 0
								strPreview.byProtoType = 0
								strPreview.byPreviewMode = 0

								i = ClsHCNet.NET_DVR_RealPlay_V40(inst.LoginID, strPreview, Nothing, Nothing)
								ClsHCNet.NET_DVR_StopRealPlay(i)
								Try
									inst.ONVIF = New SysONVIF.ClsONVIF(inst.DeviceIP, inst.UserName, inst.Password)
								Catch ex As Exception
									inst.ONVIF = Nothing
								End Try

								Try
									inst.CGI = New SysCGI.ClsCGI(inst.DeviceIP, inst.UserName, inst.Password)
								Catch ex As Exception
									inst.CGI = Nothing
								End Try
							End If
						End If
					Else
					End If
				End If
			Next
		End If

		' Second parallel pass over the same copy.
		Parallel.For(0, m_NWCheckedDevices.Length,
		Sub(i)
			Dim devInfo As ClsDBDevices.DBDeviceInfo = m_NWCheckedDevices(i)
			If devInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.IPC Then
				' With Preload on, an Online IPC that still has no login is skipped; Return ends
				' only this iteration, and the device keeps the status set by the first pass.
				If G_Config.Preload = True Then
					If devInfo.LoginID < 0 Then
						If devInfo.DeviceStatus = ClsDBDevices.DeviceStatusEnum.Online Then
							Return
						End If
					End If
				End If
				' ONVIF is preferred, and the CGI client is used only when there is no ONVIF
				' client or its OSD list is Nothing. When no overlay matches, OSDs becomes
				' Nothing.
				If devInfo.ONVIF IsNot Nothing AndAlso devInfo.ONVIF.MediaConf.OSD.OSDs IsNot Nothing Then

					Dim osds As ClsDBDevices.DBDeviceInfo.OSDInfoStructure() = Nothing

					devInfo.ONVIF.MediaConf.OSD.GetOSDs()

					For Each osd As SysONVIF.MediaConf.ClsOSD.OSDStructure In devInfo.ONVIF.MediaConf.OSD.OSDs.Values
						' Only plain text overlays are kept, and both type checks ignore case.
						If UCase(osd.Type) = UCase("Text") Then
							If UCase(osd.TextString.Type) = UCase("Plain") Then
								If osds Is Nothing Then
									ReDim osds(0)
								Else
									' ReDim Preserve to the old length adds one slot: an array of
									' 2 becomes 3, and the new entry is written at index 2.
									ReDim Preserve osds(osds.Length)
								End If
								osds(osds.Length - 1).Token = osd.Token
								osds(osds.Length - 1).PlainText = osd.TextString.PlainText
								osds(osds.Length - 1).Left = CDec(osd.Position.Pos.x)
								osds(osds.Length - 1).Top = CDec(osd.Position.Pos.y)
								osds(osds.Length - 1).Checked = True
							End If
						End If
					Next

					devInfo.OSDs = osds
				ElseIf devInfo.CGI IsNot Nothing AndAlso devInfo.CGI.Param.OSD.OSDs IsNot Nothing Then
					Dim osds As ClsDBDevices.DBDeviceInfo.OSDInfoStructure() = Nothing
					devInfo.CGI.Param.OSD.GetOSDs()
					For Each osd As SysCGI.Param.ClsOSD.OSDStructure In devInfo.CGI.Param.OSD.OSDs.Values
						' CGI overlays are selected by a token that starts with TEXT, and Checked
						' mirrors Enable = 1.
						If UCase(osd.Token).StartsWith(UCase("TEXT")) Then
							If osds Is Nothing Then
								ReDim osds(0)
							Else
								ReDim Preserve osds(osds.Length)
							End If
							osds(osds.Length - 1).Token = osd.Token
							osds(osds.Length - 1).PlainText = osd.Cont
							osds(osds.Length - 1).Left = CDec(osd.Pos.X)
							osds(osds.Length - 1).Top = CDec(osd.Pos.Y)
							osds(osds.Length - 1).Checked = IIf(osd.Enable = 1, True, False)
						End If
					Next
					' TempOSDs stays Nothing for a camera whose TEMPOSD group could not be read.
					For Each osd As SysCGI.Param.ClsOSD.OSDStructure In If(devInfo.CGI.Param.OSD.TempOSDs, New Dictionary(Of String, SysCGI.Param.ClsOSD.OSDStructure)).Values
						If UCase(osd.Token).StartsWith(UCase("TEXT")) Then
							If osds Is Nothing Then
								ReDim osds(0)
							Else
								ReDim Preserve osds(osds.Length)
							End If
							' The TEMP_ prefix keeps tokens from the TempOSDs group apart from
							' regular overlays that share the same token.
							osds(osds.Length - 1).Token = "TEMP_" & osd.Token
							osds(osds.Length - 1).PlainText = osd.Cont
							osds(osds.Length - 1).Left = CDec(osd.Pos.X)
							osds(osds.Length - 1).Top = CDec(osd.Pos.Y)
							osds(osds.Length - 1).Checked = IIf(osd.Enable = 1, True, False)
						End If
					Next
					devInfo.OSDs = osds
				End If
			ElseIf devInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM OrElse devInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
				' ICAM and CNICAM devices are opened directly instead of probed over the network.
				' A device without a handle that is not yet Online gets an OpenICam attempt:
				' success sets LoginID 0, Channel 1 and Online, and failure sets Busy. A device
				' without a handle that is already Online keeps its status.
				If G_ConnectingDevices IsNot Nothing AndAlso G_ConnectingDevices.ContainsKey(devInfo.DeviceID) Then
					devInfo.DeviceStatus = ClsDBDevices.DeviceStatusEnum.Connected
				Else
					If devInfo.ICam.ICamHandle = IntPtr.Zero Then
						Dim errorMsg = ""
						If devInfo.DeviceStatus <> ClsDBDevices.DeviceStatusEnum.Online Then
							If devInfo.ICam.OpenICam(errorMsg) Then
								devInfo.LoginID = 0
								devInfo.Channel = 1
								devInfo.DeviceStatus = ClsDBDevices.DeviceStatusEnum.Online
							Else
								devInfo.DeviceStatus = ClsDBDevices.DeviceStatusEnum.Busy
							End If
						End If
					Else
						' A device that already holds a handle is reported Online.
						If devInfo.ICam.ICamHandle = IntPtr.Zero AndAlso Not devInfo.ICam.IsDeviceAccessibleEx(devInfo.DeviceSN) Then
							devInfo.DeviceStatus = ClsDBDevices.DeviceStatusEnum.Busy
						Else
							devInfo.DeviceStatus = ClsDBDevices.DeviceStatusEnum.Online
						End If
					End If
				End If
			Else
				' Device types not handled above are marked Offline.
				devInfo.DeviceStatus = ClsDBDevices.DeviceStatusEnum.Offline
			End If
			m_NWCheckedDevices(i) = devInfo

		End Sub)

		Return m_NWCheckedDevices
	End Function
#End Region

#Region "Driver installation uninstallation"
	''' <summary>
	''' Removes the npf service only when its registered ImagePath contains this application's
	''' folder, so a service registered elsewhere is left alone. A missing key or value only writes
	''' to the console.
	''' </summary>
	Public Sub UninstallNPF()
		Dim productNPFSvcReg As RegistryKey = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Services\NPF")
		If productNPFSvcReg IsNot Nothing Then
			Dim imageValue = productNPFSvcReg.GetValue("ImagePath")
			If imageValue Is Nothing Then
				Console.WriteLine("找不到产品名称的值")
			Else
				If imageValue.ToString.Contains(Application.StartupPath) Then
					NorneTia.ClsUtility.SCDelete("npf")
				End If
			End If
			productNPFSvcReg.Close()
		Else
			Console.WriteLine("找不到指定的注册表项")
		End If
	End Sub

	Public Sub InstallNPF()
		' State 4 returns at once, and state 1 calls SCDelete before the detector is launched
		' elevated; the process is not awaited.
		If NorneTia.ClsUtility.SCQueryState("npf") = 4 Then
			Return
		End If
		If NorneTia.ClsUtility.SCQueryState("npf") = 1 Then
			NorneTia.ClsUtility.SCDelete("npf")
		End If
		Dim p As System.Diagnostics.ProcessStartInfo = New System.Diagnostics.ProcessStartInfo()
		p.UseShellExecute = True
		p.FileName = Application.StartupPath & "\SadpSDK\NpfDetectApp.exe"
		p.Verb = "runas"
		Process.Start(p)
	End Sub

	''' <summary>
	''' Uninstall is wanted when the settings key is missing, when InstallPath is absent or lacks
	''' the expected folder, or when the executable is missing there. The driver uninstaller runs
	''' only when uninstall is wanted and the service state is 1 or 4.
	''' </summary>
	Public Sub UninstallMvGigeLWF()
		Dim MvUsbCamHKLMReg As RegistryKey
		Dim MvUsbCamUninstall As Boolean = False
		Dim MvUsbCamLWFStatus As Integer = -1


		MvUsbCamHKLMReg = Registry.LocalMachine.OpenSubKey("SOFTWARE\ChinaVision\Settings")
		If MvUsbCamHKLMReg Is Nothing Then
			MvUsbCamUninstall = True
		Else
			Dim MvUsbCamHKLMRegVal = MvUsbCamHKLMReg.GetValue("InstallPath")
			If (Not MvUsbCamHKLMRegVal Is Nothing AndAlso ExistsDirectory(CStr(MvUsbCamHKLMRegVal) & "\ChinaVision")) = False OrElse ExistsFile(CStr(MvUsbCamHKLMRegVal) & "\ChinaVision\ChinaVision.exe") = False Then
				MvUsbCamUninstall = True
			End If
		End If


		MvUsbCamLWFStatus = NorneTia.ClsUtility.SCQueryState("MvGigeLWF")

		If MvUsbCamUninstall = True AndAlso (MvUsbCamLWFStatus = 1 OrElse MvUsbCamLWFStatus = 4) Then
			Dim p As System.Diagnostics.ProcessStartInfo = New System.Diagnostics.ProcessStartInfo()
			p.UseShellExecute = True
			p.FileName = Application.StartupPath & "\ChinaVisionSDK\Drivers\MvDriverInstall_x64.exe"
			p.Arguments = "-MvGigeDriverAutoUninstall"
			p.Verb = "runas"
			Process.Start(p)
		End If
	End Sub


	''' <summary>
	''' Follows the same pattern as InstallNPF: state 4 returns, state 1 calls SCDelete first, and
	''' then the bundled installer is launched elevated with arguments "0 a" without waiting.
	''' </summary>
	Public Sub InstallMvGigeLWF()
		If NorneTia.ClsUtility.SCQueryState("MvGigeLWF") = 4 Then
			Return
		End If
		If NorneTia.ClsUtility.SCQueryState("MvGigeLWF") = 1 Then
			NorneTia.ClsUtility.SCDelete("MvGigeLWF")
		End If
		Dim p As System.Diagnostics.ProcessStartInfo = New System.Diagnostics.ProcessStartInfo()
		p.UseShellExecute = True
		p.FileName = Application.StartupPath & "\Setup\Installer.exe"
		p.Arguments = "0 a"
		p.Verb = "runas"
		Process.Start(p)
	End Sub


	''' <summary>
	''' Reads the linker timestamp from the PE header. The 32-bit value at offset 60 gives the PE
	''' header position, and the timestamp sits 8 bytes after it. Example: if offset 60 holds 128,
	''' the seconds are read at 136, and a value of 3600 there gives one hour after the Unix epoch.
	''' Only the first 2048 bytes are read, so a header placed further into the file throws.
	''' </summary>
	Public Function GetLinkerTime(ByVal filePath As String) As DateTime
		Const PeHeaderOffset As Integer = 60
		Const LinkerTimestampOffset As Integer = 8
		Dim bytes(2047) As Byte
		Dim s As Stream = Nothing
		Try
			s = New FileStream(filePath, FileMode.Open, FileAccess.Read)
			s.Read(bytes, 0, 2048)

		Finally
			If s IsNot Nothing Then
				s.Close()
			End If
		End Try

		Dim i As Integer = BitConverter.ToInt32(bytes, PeHeaderOffset)
		Dim secondsSince1970 As Integer = BitConverter.ToInt32(bytes, i + LinkerTimestampOffset)
		Dim dt As DateTime = New DateTime(1970, 1, 1, 0, 0, 0)
		dt = dt.AddSeconds(secondsSince1970)
		' Only the whole hours of the local UTC offset are added, so an offset of +5:30 adds 5
		' hours.
		dt = dt.AddHours(TimeZone.CurrentTimeZone.GetUtcOffset(dt).Hours)
		Return dt
	End Function
#End Region

#Region "Load Computer Info"
	''' <summary>
	''' Exceptions are swallowed, which leaves G_SysInfo Nothing so that LogIn skips the machine
	''' details.
	''' </summary>
	Private Sub m_BWLoadSysInfo_DoWork(sender As Object, e As DoWorkEventArgs) Handles m_BWLoadSysInfo.DoWork
		Try
			Dim sw As Stopwatch = New Stopwatch()
			Dim computer As NorneTia.ClsComputer = New NorneTia.ClsComputer()
			sw.Start()
			G_SysInfo = computer.SystemInfo
			sw.Stop()
			G_Log.WriteLog("LoadSysInfo " & sw.ElapsedMilliseconds & "ms")
		Catch ex As Exception

		End Try
	End Sub

	Private Sub m_BWLoadSysInfo_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles m_BWLoadSysInfo.RunWorkerCompleted

	End Sub

#End Region

#Region "Add user action"

	Public Function AddUserAct(ByVal acttype As Integer, ByVal userid As Integer, ByVal username As String, ByVal password As String) As Boolean


		Return True
	End Function
#End Region

	''' <summary>
	''' Empties the table and inserts the rows given. When the insert fails, the rows read before are put back
	''' and the error is passed on.
	''' </summary>
	Public Sub ReplaceTableRows(ByVal tableName As String, ByVal rows As DataTable)
		' The current rows are read and the copy is named after the table before anything is
		' removed, since InsertTable receives only the DataTable.
		Dim oldDT As DataTable = G_DBWorker.GetDataSet("select * from " & tableName).Tables(0)
		oldDT.TableName = tableName
		G_DBWorker.TruncateTable(tableName)
		Try
			G_DBWorker.InsertTable(rows)
		Catch
			' The table is emptied again first, because a partial insert may have left some of the
			' new rows in it.
			G_DBWorker.TruncateTable(tableName)
			G_DBWorker.InsertTable(oldDT)
			Throw
		End Try
	End Sub

	''' <summary>
	''' The array returned by DeviceNetworkCheck is not used here.
	''' </summary>
	Private Sub m_BWNetwork_DoWork(sender As Object, e As DoWorkEventArgs) Handles m_BWNetwork.DoWork
		DeviceNetworkCheck()
	End Sub

	''' <summary>
	''' Set on completion, so later DeviceNetworkCheck calls skip the preload pass.
	''' </summary>
	Private Sub m_BWNetwork_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles m_BWNetwork.RunWorkerCompleted
		G_IPCNetworkInitialized = True
	End Sub
	''' <summary>
	''' Hashes the icon's pixels, not its handle: the bitmap is encoded as PNG in memory and hashed
	''' with SHA-256, giving 64 lowercase hex characters. Nothing, or any failure, returns an empty
	''' string.
	''' </summary>
	Function GetIconHash(ByVal icon As Icon) As String
		If icon Is Nothing Then
			Return ""
		End If

		Try
			Using bmp As New Bitmap(icon.ToBitmap())
				Using ms As New MemoryStream()
					' 将 Bitmap 保存到内存流中（建议使用 PNG 格式）
					bmp.Save(ms, ImageFormat.Png)
					' Rewinds the stream, because after Save the position is at the end and
					' ComputeHash would read nothing.
					ms.Position = 0

					' 计算 SHA-256 哈希
					Using sha256 As SHA256 = SHA256.Create()
						Dim hash As Byte() = sha256.ComputeHash(ms)
						Return BitConverter.ToString(hash).Replace("-", "").ToLower()
					End Using
				End Using
			End Using

		Catch

			Return ""

		End Try

	End Function
	''' <summary>
	''' Asks the window for its icon with WM_GETICON and falls back to the window class icon when
	''' the reply is zero; returns Nothing when neither exists.
	''' </summary>
	Function GetWindowIcon(ByVal hWnd As IntPtr) As Icon

		Const ICON_BIG As Integer = 1
		Const WM_GETICON As Integer = &H7F

		' WM_GETICON
		Dim hIcon As IntPtr = SendMessage(hWnd, WM_GETICON, IntPtr.Zero, IntPtr.Zero)

		If hIcon = IntPtr.Zero Then

			hIcon = GetClassLongPtr(hWnd, -14)

		End If

		If hIcon <> IntPtr.Zero Then
			Return Icon.FromHandle(hIcon)
		Else
			Return Nothing

		End If

	End Function

End Module
