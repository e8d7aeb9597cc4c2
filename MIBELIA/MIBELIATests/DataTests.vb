Imports System.IO
Imports System.Text
Imports Xunit
Imports MIBELIA
Imports SysONVIF.MediaConf

''' <summary>
''' Each test method runs on a new instance of this class, so every test gets its own folder from
''' StartedGlobals.Make and hands it back to StartedGlobals.Drop in Dispose.
''' </summary>
Public Class DataTests
    Implements IDisposable

    ''' <summary>
    ''' The field initializer runs before any test body, so the folder is in place before the first
    ''' call through G_DBWorker or the G_ holders.
    ''' </summary>
    Private ReadOnly m_Dir As String = StartedGlobals.Make()

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Dispose also runs after a failed assert, so the folder is released whatever the outcome.
        StartedGlobals.Drop(m_Dir)
    End Sub

    ' ---- one test per job

    <Fact>
    Public Sub FirstStartMakesDataDbFromTheScripts_AndConfigReadsBackWhatItSaved()
        ' No save has been called yet, so the database file must come from starting up alone.
        Assert.True(File.Exists(Path.Combine(m_Dir, "data.db")))
        ' sqlite_master lists every schema object; the type='table' filter keeps only tables, and
        ' column 0 of each row is the table name.
        Dim tables = G_DBWorker.GetDataSet("select name from sqlite_master where type='table'").Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)))
        ' The names are sorted before the comparison because the row order of sqlite_master is not
        ' relied on; the expected list is already alphabetical, so a missing or extra table fails.
        Assert.Equal({"dt_aids", "dt_config", "dt_devices", "dt_icam_favorites", "dt_osds", "dt_plan_acts", "dt_plan_dates", "dt_plans", "dt_points", "dt_presets", "dt_user_acts", "dt_users"}, tables.OrderBy(Function(t) t))

        G_Config.CurrentLangID = 1
        G_Config.MonitorCount = 9
        G_Config.AutoLogin = True
        G_Config.RememberUid = "alice"
        G_Config.RecordFormat = "AVI"
        ' SaveConfig reports success as a Boolean, so a failed write fails here and not as a wrong
        ' value below.
        Assert.True(G_Config.SaveConfig())

        ' The checks below read a separate ClsDBConfig instance rather than G_Config, so the
        ' values must come back through storage.
        Dim again As New ClsDBConfig()
        Assert.Equal(1, again.CurrentLangID)
        Assert.Equal(9, again.MonitorCount)
        Assert.True(again.AutoLogin)
        Assert.Equal("alice", again.RememberUid)
        Assert.Equal("AVI", again.RecordFormat)
    End Sub

    <Fact>
    Public Sub UsersRegisterChangeAndDelete()
        ' The user is added through a throwaway instance, so every lookup below goes through a
        ' different ClsDBUsers.
        Assert.True(New ClsDBUsers().AddUser(New ClsDBUsers.DBUserInfo With {.UserID = -1, .Username = "alice", .Password = "pw1", .Question = "pet?", .Answer = "cat"}))

        Dim users As New ClsDBUsers()
        Dim alice = users.GetUserInfo("alice")
        Assert.Equal({"pw1", "pet?", "cat"}, {alice.Password, alice.Question, alice.Answer})
        alice.Password = "pw2"
        ' UpdateUser gets back the same record object that GetUserInfo returned from this
        ' instance, with only the password changed.
        Assert.True(users.UpdateUser(alice))
        Assert.Equal("pw2", New ClsDBUsers().GetUserInfo("alice").Password)

        ' A new instance is made before deleting, so DeleteUser receives a record taken from the
        ' collection it acts on.
        users = New ClsDBUsers()
        Assert.True(users.DeleteUser(users.GetUserInfo("alice")))
        ' ContainsUsername is asked on yet another instance, so the deletion must have reached the
        ' table.
        Assert.False(New ClsDBUsers().ContainsUsername("alice"))
    End Sub

    <Fact>
    Public Sub PointsSaveAndRemove()
        Dim points As New ClsDBPoints()
        ' The parent's ID comes from GetNewPointID before Add and is then reused as the child's
        ' ParentPointID.
        Dim harbour As New ClsDBPoints.DBPointInfo With {.PointID = points.GetNewPointID(), .PointName = "Harbour"}
        ' Points are keyed by name: Add takes the key apart from the info, and the indexer and
        ' Remove below use that same name.
        Assert.True(points.Add(harbour.PointName, harbour))
        Assert.True(points.Add("Pier", New ClsDBPoints.DBPointInfo With {.PointID = points.GetNewPointID(), .PointName = "Pier", .ParentPointID = harbour.PointID}))
        Assert.True(points.SavePoints())

        points = New ClsDBPoints()
        ' The parent link is read on a reloaded collection, so it must survive a save and a fresh
        ' read.
        Assert.Equal(harbour.PointID, points("Pier").ParentPointID)
        ' GetSubPoints is expected to return only the points whose ParentPointID is the given ID,
        ' here the one child.
        Assert.Equal({"Pier"}, points.GetSubPoints(harbour.PointID).Select(Function(p) p.PointName))
        ' The removal by name is persisted by a second SavePoints, and the final reload shows the
        ' parent point untouched.
        points.Remove("Pier")
        Assert.True(points.SavePoints())
        Assert.Equal({"Harbour"}, New ClsDBPoints().Points.Select(Function(p) p.PointName))
    End Sub

    <Fact>
    Public Sub DevicesSaveAndRemove()
        Dim devices As New ClsDBDevices()
        Dim id As Integer = devices.GetNewDeviceID()
        ' Every string field is filled, so the round trip below compares six strings, two integers
        ' and the type enum.
        Assert.True(devices.Add(New ClsDBDevices.DBDeviceInfo With {.DeviceID = id, .DeviceName = "Gate", .PointID = 3, .DeviceIP = "127.0.0.1", .DevicePort = 8000,
            .DeviceMAC = "00-11-22-33-44-55", .DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM, .DeviceSN = "SN1", .UserName = "admin", .Password = "p@ss"}))
        Assert.True(devices.SaveDevices())

        devices = New ClsDBDevices()
        ' Devices are indexed by DeviceID, not by name as points are.
        Dim gate = devices(id)
        Assert.Equal({"Gate", "127.0.0.1", "00-11-22-33-44-55", "SN1", "admin", "p@ss"}, {gate.DeviceName, gate.DeviceIP, gate.DeviceMAC, gate.DeviceSN, gate.UserName, gate.Password})
        Assert.Equal({3, 8000}, {gate.PointID, gate.DevicePort})
        Assert.Equal(ClsDBDevices.DeviceTypeEnum.ICAM, gate.DeviceType)
        ' Assert.Same requires GetDevices, which selects by PointID, to hand back the very object
        ' the indexer returned, not a copy.
        Assert.Same(gate, devices.GetDevices(3).Single())
        ' Remove takes the device ID; after the save the reloaded collection must be empty.
        devices.Remove(id)
        Assert.True(devices.SaveDevices())
        Assert.Empty(New ClsDBDevices().Devices)
    End Sub

    <Fact>
    Public Sub AidsSaveAndShowUnderTheirDevice()
        ' The aids go into the shared G_Aids holder, which is replaced again after saving; the
        ' owner lookup below is given no collection of its own.
        G_Aids = New ClsDBAids()
        Dim id As Integer = G_Aids.GetNewAidID()
        Assert.True(G_Aids.Add(New ClsDBAids.DBAidInfo With {.AidID = id, .DeviceID = 5, .AidName = "Lamp", .AidIP = "127.0.0.1", .AidPort = 17166,
            .AidMAC = "AA-BB-CC-DD-EE-FF", .AidType = 2, .UserName = "u", .Password = "p"}))
        Assert.True(G_Aids.SaveAids())

        G_Aids = New ClsDBAids()
        Dim lamp = G_Aids(id)
        Assert.Equal({"Lamp", "127.0.0.1", "AA-BB-CC-DD-EE-FF", "u", "p"}, {lamp.AidName, lamp.AidIP, lamp.AidMAC, lamp.UserName, lamp.Password})
        Assert.Equal({5, 17166, 2}, {lamp.DeviceID, lamp.AidPort, lamp.AidType})
        ' The owner is a bare DBDeviceInfo carrying only DeviceID 5, with no device row saved, and
        ' its Aids must still find the lamp.
        Dim owner As New ClsDBDevices.DBDeviceInfo With {.DeviceID = 5}
        ' Assert.Same requires the object held in the reloaded G_Aids, not an equal copy.
        Assert.Same(lamp, owner.Aids.Single())
        G_Aids.Remove(id)
        Assert.True(G_Aids.SaveAids())
        Assert.Empty(New ClsDBAids().Aids)
    End Sub

    <Fact>
    Public Sub PresetsSaveInTheirOrderAndRemove()
        Dim presets As New ClsDBPresets()
        ' PresetOrder runs against insertion: custom0 is added first with order 1, custom1 second
        ' with order 0.
        presets.Add(New ClsDBPresets.DBPresetInfo With {.PresetID = 0, .PresetName = "custom0", .PresetValue = 10, .PresetTooltip = "Dock", .PresetImage = 3, .PresetOrder = 1})
        presets.Add(New ClsDBPresets.DBPresetInfo With {.PresetID = 1, .PresetName = "custom1", .PresetValue = 11, .PresetTooltip = "Gate", .PresetImage = -1, .PresetOrder = 0})
        Assert.True(presets.SavePresets())

        presets = New ClsDBPresets()
        ' After the reload custom1 comes first, so Presets follows PresetOrder rather than
        ' insertion order or PresetID.
        Assert.Equal({"custom1", "custom0"}, presets.Presets.Select(Function(p) p.PresetName))
        ' CtlCustomPresets.SavePresets writes each button back through the indexer.
        Dim dock = presets("custom0")
        Assert.Equal({10, 3}, {dock.PresetValue, dock.PresetImage})
        dock.PresetTooltip = "Dry dock"
        ' Setting the indexer under the same name replaces the stored entry, which is how the
        ' tooltip edit reaches the save below.
        presets(dock.PresetName) = dock
        presets.Remove("custom1")
        ' Remove takes effect in memory at once, before any save.
        Assert.Equal({"custom0"}, presets.Presets.Select(Function(p) p.PresetName))
        Assert.True(presets.SavePresets())

        presets = New ClsDBPresets()
        Assert.Equal({"Dry dock"}, presets.Presets.Select(Function(p) p.PresetTooltip))
        ' PresetName(0) gives custom0, which is both the preset with ID 0 and the only one left.
        Assert.Equal("custom0", presets.PresetName(0))
    End Sub

    <Fact>
    Public Sub OSDsSaveAndReadBack()
        ' A plain-text OSD as a camera reports it (ClsOSD.GetOSDs): no date or time format.
        Dim osd As New ClsOSD.OSDStructure With {.Token = "OSD_1", .Type = "Text"}
        osd.Position.Type = "Custom"
        ' The position uses fractional and negative decimals, so a lost fraction or sign on the
        ' way through the table fails the checks below.
        osd.Position.Pos.X = 0.5D
        osd.Position.Pos.Y = -0.25D
        osd.TextString.Type = "Plain"
        osd.TextString.FontSize = 32
        osd.TextString.FontColor.X = 1
        osd.TextString.BackgroundColor.Z = 0.75D
        osd.TextString.PlainText = "Pier 4"
        osd.TextString.Extension.ChannelName = True
        Dim osds As New ClsDBOSDs()
        ' OSDs are grouped under an integer key, 7 here, which the indexer and Remove take as
        ' well; Add reports success.
        Assert.True(osds.Add(7, osd))
        Assert.True(osds.SaveOSDs())

        osds = New ClsDBOSDs()
        Assert.Equal({"OSD_1"}, osds(7).Select(Function(o) o.Token))
        Assert.True(osds(7).Single().TextString.Extension.ChannelName)
        ' OSDs also lists every OSD flat across keys, and OSDs(7, "OSD_1") below picks one by key
        ' and token.
        Assert.True(osds.OSDs.Single().TextString.Extension.ChannelName)
        Dim back = osds.OSDs(7, "OSD_1")
        Assert.Equal({"Text", "Custom", "Plain", "Pier 4"}, {back.Type, back.Position.Type, back.TextString.Type, back.TextString.PlainText})
        ' FontColor.X was assigned the integer 1 and must read back as 1D.
        Assert.Equal({0.5D, -0.25D, 1D, 0.75D}, {back.Position.Pos.X, back.Position.Pos.Y, back.TextString.FontColor.X, back.TextString.BackgroundColor.Z})
        Assert.Equal(32, back.TextString.FontSize)
        Assert.True(back.TextString.Extension.ChannelName)
        ' Remove takes the key and the OSD itself; the list empties in memory before SaveOSDs, and
        ' the reload shows the table emptied too.
        osds.Remove(7, back)
        Assert.Empty(osds.OSDs)
        Assert.True(osds.SaveOSDs())
        Assert.Empty(New ClsDBOSDs().OSDs)
    End Sub

    <Fact>
    Public Sub StoragePlanSavesItsDatesAndActions()
        Dim plans As New ClsPlans()
        Dim planid As Integer = plans.GetNewPlanID()
        ' The plan ID is passed both as the key and inside the info; PlanEnabled 1 and DeviceID 4
        ' are what GetPlanInfo(4, True) selects on below.
        Assert.True(plans.AddPlan(planid, New ClsPlans.PlanInfo With {.PlanID = planid, .PlanName = "Nightly", .PlanType = ClsPlans.PlanTypeEnum.Day, .PlanEnabled = 1, .DeviceID = 4}))
        Dim pd As New ClsPlanDates.PlanDateInfo With {.PlanDateID = plans.PlanDates.GetNewPlanDateID(), .PlanID = planid, .PlanDate = "00000000", .PlanDateStatus = 111}
        Assert.True(plans.PlanDates.AddPlanDateInfo(pd))
        ' Two actions hang on the same date, added out of start order, with types 1 and 0.
        Assert.True(plans.PlanDates.Actions.AddAction(New ClsPlanActions.PlanActionInfo With {.PlanDateID = pd.PlanDateID, .ActionType = 1, .ActionStartTime = "200000", .ActionEndTime = "235959", .ActionInterval = 0, .ActionOrder = ""}))
        Assert.True(plans.PlanDates.Actions.AddAction(New ClsPlanActions.PlanActionInfo With {.PlanDateID = pd.PlanDateID, .ActionType = 0, .ActionStartTime = "080000", .ActionEndTime = "170000", .ActionInterval = 60, .ActionOrder = "1,2"}))
        ' Only SavePlans is called, so it must write the plan, its date and the date's actions
        ' together.
        Assert.True(plans.SavePlans())

        ' FrmMain's plan worker: the device's enabled plan, its dates of its type, their actions.
        G_Plans = New ClsPlans()
        Dim plan = G_Plans.GetPlanInfo(4, True)
        Assert.Equal("Nightly", G_Plans(4).Single().PlanName)
        ' Indexing a plan by a PlanType gives its dates of that type; "00000000" is filed under
        ' Day.
        Dim day = plan(plan.PlanType).Single()
        Assert.Equal({"00000000", "111"}, {day.PlanDate, CStr(day.PlanDateStatus)})
        ' PlanActions is indexed by ActionType: type 0 holds the "080000" window and type 1 the
        ' "200000" one.
        Dim snap = day.PlanActions(0).Single()
        Assert.Equal({"080000", "170000", "60", "1,2"}, {snap.ActionStartTime, snap.ActionEndTime, CStr(snap.ActionInterval), snap.ActionOrder})
        Assert.Equal({"200000"}, day.PlanActions(1).Select(Function(a) a.ActionStartTime))
    End Sub

    <Fact>
    Public Sub ConfigExportAndImportRestoreConfigPointsAndDevices()
        ' CtlConfig.BtnConfigExport: three JSON backups in a temp folder, zipped into the .bak.
        G_Config.MonitorCount = 16
        ' The saved 16 is what the backup must carry back after the later change to 4.
        G_Config.SaveConfig()
        G_Points = New ClsDBPoints()
        G_Points.Add("Harbour", New ClsDBPoints.DBPointInfo With {.PointID = 1, .PointName = "Harbour"})
        G_Points.SavePoints()
        G_Devices = New ClsDBDevices()
        ' PointID 1 ties the device to the point added just above, which GetDevices(1) relies on
        ' after the restore.
        G_Devices.Add(New ClsDBDevices.DBDeviceInfo With {.DeviceID = 0, .DeviceName = "Gate", .PointID = 1, .DeviceIP = "127.0.0.1", .DeviceMAC = "", .DeviceSN = "", .UserName = "admin", .Password = "p@ss"})
        G_Devices.SaveDevices()
        Dim folder As String = m_Dir & "\Backups\bakTemp"
        NorneTia.CreateDirectory(folder)
        ' Each Backup call writes its table as JSON into the folder; the restore reads
        ' dt_config.json, dt_points.json and dt_devices.json back from it.
        G_Config.BackupConfig(folder)
        G_Points.BackupPoints(folder)
        G_Devices.BackupDevices(folder)
        Dim bak As String = m_Dir & "\Backups\MIBELIA_Config.bak"
        ' The folder is packed into a single .bak and then deleted, so only the archive is left to
        ' restore from.
        NorneTia.ClsGZip.Compress(folder, bak)
        NorneTia.DeleteDirectory(folder)

        ' Later changes, saved.
        G_Config.MonitorCount = 4
        G_Config.SaveConfig()
        G_Points.Remove("Harbour")
        G_Points.SavePoints()
        G_Devices.Remove(0)
        G_Devices.SaveDevices()

        ' CtlConfig.BtnConfigImport.
        Dim toFolder As String = m_Dir & "\Backups\MIBELIA_Config\"
        NorneTia.CreateDirectory(toFolder)
        NorneTia.ClsGZip.DeCompress(bak, toFolder)
        ' Each restore reports success on its own.
        Assert.True(G_Config.RestoreConfig(toFolder & "\dt_config.json"))
        Assert.True(G_Points.RestorePoints(toFolder & "\dt_points.json"))
        Assert.True(G_Devices.RestoreDevices(toFolder & "\dt_devices.json"))
        ' G_Devices is updated in memory by the restore, so the device is found under point 1
        ' again without a reload.
        Assert.Equal({"Gate"}, G_Devices.GetDevices(1).Select(Function(d) d.DeviceName))

        Assert.Equal(16, G_Config.MonitorCount)
        ' 16 on both G_Config and a fresh instance shows the restore replaced the row as well as
        ' the in-memory value.
        Assert.Equal(16, New ClsDBConfig().MonitorCount)
        Assert.Equal({"Harbour"}, New ClsDBPoints().Points.Select(Function(p) p.PointName))
        Dim gate = New ClsDBDevices().Item(0)
        Assert.Equal({"Gate", "admin", "p@ss"}, {gate.DeviceName, gate.UserName, gate.Password})
    End Sub

    <Fact>
    Public Sub ImportingABackupTheTableRefusesKeepsTheSettings()
        G_Config.MonitorCount = 16
        G_Config.SaveConfig()
        ' This value is set after the save, so it lives only in memory when the restore is
        ' attempted.
        G_Config.RememberUid = "alice"
        ' A dt_config.json from a build whose table has one more column.
        Dim dt As DataTable = G_DBWorker.GetDataSet("select * from dt_config").Tables(0)
        dt.TableName = "dt_config"
        ' One extra column makes the JSON's columns differ from those of dt_config.
        dt.Columns.Add("config_note")
        NorneTia.WriteToFile(m_Dir & "\dt_config.json", GSDBLib.ModDBLib.DataTableToJson(dt))
        ' RestoreConfig refuses the mismatched file and returns False.
        Assert.False(G_Config.RestoreConfig(m_Dir & "\dt_config.json"))
        ' After the refusal G_Config still holds both the saved 16 and the unsaved name, and the
        ' save writes them both.
        Assert.True(G_Config.SaveConfig())
        Assert.Equal({"16", "alice"}, {CStr(New ClsDBConfig().MonitorCount), New ClsDBConfig().RememberUid})
        ' The same for the plan dates: the table keeps its rows.
        Dim plans As New ClsPlans()
        ' A date row is saved first so the table has something to keep when its restore is
        ' refused.
        plans.PlanDates.AddPlanDateInfo(New ClsPlanDates.PlanDateInfo With {.PlanDateID = 0, .PlanID = 0, .PlanDate = "00000000"})
        Assert.True(plans.SavePlans())
        dt = G_DBWorker.GetDataSet("select * from dt_plan_dates").Tables(0)
        dt.TableName = "dt_plan_dates"
        dt.Columns.Add("plan_date_note")
        NorneTia.WriteToFile(m_Dir & "\dt_plan_dates.json", GSDBLib.ModDBLib.DataTableToJson(dt))
        ' RestorePlanDates rejects the extra column the same way, and a fresh ClsPlans still finds
        ' the one date.
        Assert.False(plans.PlanDates.RestorePlanDates(m_Dir & "\dt_plan_dates.json"))
        Assert.Equal({"00000000"}, New ClsPlans().PlanDates.PlanDates.Select(Function(d) d.PlanDate))
    End Sub

    <Fact>
    Public Sub ImportingAfterAnUnsavedRemovalKeepsTheImportedPoints()
        Dim points As New ClsDBPoints()
        points.Add("Harbour", New ClsDBPoints.DBPointInfo With {.PointID = 1, .PointName = "Harbour"})
        points.SavePoints()
        ' BackupPoints writes dt_points.json into the folder it is given, here the test folder
        ' itself.
        points.BackupPoints(m_Dir)
        points.Remove("Harbour")
        ' The removal was never saved, so the restored points must replace the in-memory list for
        ' the save below to keep the point.
        Assert.True(points.RestorePoints(m_Dir & "\dt_points.json"))
        Assert.True(points.SavePoints())
        Assert.Equal({"Harbour"}, New ClsDBPoints().Points.Select(Function(p) p.PointName))
    End Sub

    <Fact>
    Public Sub LangDbGivesAControlItsCaptionsInEnglishAndChinese()
        Using ctl As New CtlImageColor()
            ' SetLang is called again after each change of CurrentLangID, so the captions follow
            ' the language set just before it: 0 gives English, 1 Chinese.
            G_LangWK.CurrentLangID = 0
            ctl.SetLang()
            ' LblTone carries the caption for hue.
            Assert.Equal({"Brightness", "Contrast", "Saturation", "Hue", "Restore defaults"}, {ctl.LblBrightness.Text, ctl.LblContrast.Text, ctl.LblSaturation.Text, ctl.LblTone.Text, ctl.BtnDefault.Text})
            G_LangWK.CurrentLangID = 1
            ctl.SetLang()
            Assert.Equal({"亮度", "对比度", "饱和度", "色调", "恢复默认"}, {ctl.LblBrightness.Text, ctl.LblContrast.Text, ctl.LblSaturation.Text, ctl.LblTone.Text, ctl.BtnDefault.Text})
        End Using
    End Sub

    ' ---- the rules the jobs rest on

    <Fact>
    Public Sub PlanDatesOfEachPlanType_WeekCoversMondayToSunday()
        G_Plans = New ClsPlans()
        ' The plan itself is of Week type, yet GetPlanInfo below must sort its dates into every
        ' type.
        G_Plans.AddPlan(0, New ClsPlans.PlanInfo With {.PlanID = 0, .PlanName = "p", .PlanType = ClsPlans.PlanTypeEnum.Week, .DeviceID = 1})
        ' CtlStoragePlan: daily "00000000", weekdays "0000000d" (Monday 1 ... Sunday 7), dates yyyyMMdd.
        For Each d In {"00000000", "00000001", "00000002", "00000003", "00000004", "00000005", "00000006", "00000007", "20250101"}
            ' Each of the nine dates gets its own ID from GetNewPlanDateID, so none replaces
            ' another.
            G_Plans.PlanDates.AddPlanDateInfo(New ClsPlanDates.PlanDateInfo With {.PlanDateID = G_Plans.PlanDates.GetNewPlanDateID(), .PlanID = 0, .PlanDate = d, .PlanDateStatus = 111})
        Next
        ' A plan added under another ID than its own takes the ID it was checked under.
        Assert.True(G_Plans.AddPlan(1, New ClsPlans.PlanInfo With {.PlanID = 0, .PlanName = "q", .DeviceID = 2}))
        Dim plan = G_Plans.GetPlanInfo(0)
        Assert.Equal({"00000000"}, plan(ClsPlans.PlanTypeEnum.Day).Select(Function(p) p.PlanDate))
        ' The seven weekday strings go to Week and come back ordered, so CInt turns them into 1 to
        ' 7; the single eight-digit string left over goes to Other.
        Assert.Equal(Enumerable.Range(1, 7), plan(ClsPlans.PlanTypeEnum.Week).Select(Function(p) CInt(p.PlanDate)))
        Assert.Equal({"20250101"}, plan(ClsPlans.PlanTypeEnum.Other).Select(Function(p) p.PlanDate))
    End Sub

    <Fact>
    Public Sub PlanActionsOverlapCheckAndEditKeepingTheStartTime()
        Dim plans As New ClsPlans()
        Dim acts = plans.PlanDates.Actions
        ' This one type-1 action runs from "080000" to "100000".
        acts.AddAction(New ClsPlanActions.PlanActionInfo With {.PlanDateID = 0, .ActionType = 1, .ActionStartTime = "080000", .ActionEndTime = "100000", .ActionOrder = ""})
        ' CtlPlanActionInfo refuses a window overlapping another action of the same type; ends may touch.
        Assert.False(acts.ContainsPlanAction(0, 1, "", "100000", "120000"))
        ' Windows that partly overlap or fully enclose the existing one both conflict.
        Assert.True(acts.ContainsPlanAction(0, 1, "", "090000", "110000"))
        Assert.True(acts.ContainsPlanAction(0, 1, "", "070000", "120000"))
        ' The same window with type 0 does not conflict, since only actions of the same type are
        ' compared.
        Assert.False(acts.ContainsPlanAction(0, 0, "", "090000", "110000"))
        ' The third argument names the start of the action being edited, so that action's own
        ' window is left out of the check.
        Assert.False(acts.ContainsPlanAction(0, 1, "080000", "090000", "110000"))
        Assert.True(plans.SavePlans())

        ' An edit removes the action and adds it again, here under the same key.
        Assert.True(acts.UpdateAction(0, 1, "080000", New ClsPlanActions.PlanActionInfo With {.PlanDateID = 0, .ActionType = 1, .ActionStartTime = "080000", .ActionEndTime = "093000", .ActionOrder = ""}))
        Assert.True(plans.SavePlans())
        ' A fresh ClsPlans reads the new end time back.
        Assert.Equal({"093000"}, New ClsPlans().PlanDates.PlanActions(0).Select(Function(a) a.ActionEndTime))
        ' Moving it onto the key of another action is refused and keeps both.
        acts.AddAction(New ClsPlanActions.PlanActionInfo With {.PlanDateID = 0, .ActionType = 1, .ActionStartTime = "120000", .ActionEndTime = "130000", .ActionOrder = ""})
        ' The new start "120000" is the key of the second action on date 0 with type 1.
        Assert.False(acts.UpdateAction(0, 1, "080000", New ClsPlanActions.PlanActionInfo With {.PlanDateID = 0, .ActionType = 1, .ActionStartTime = "120000", .ActionEndTime = "140000", .ActionOrder = ""}))
        ' Both actions remain, listed by ascending start time.
        Assert.Equal({"080000", "120000"}, acts.PlanActions(0).Select(Function(a) a.ActionStartTime))
    End Sub

    <Fact>
    Public Sub RemovingAPlanRemovesItsDatesAndActions()
        Dim plans As New ClsPlans()
        plans.AddPlan(0, New ClsPlans.PlanInfo With {.PlanID = 0, .PlanName = "p", .DeviceID = 1})
        plans.PlanDates.AddPlanDateInfo(New ClsPlanDates.PlanDateInfo With {.PlanDateID = 0, .PlanID = 0, .PlanDate = "00000000"})
        plans.PlanDates.Actions.AddAction(New ClsPlanActions.PlanActionInfo With {.PlanDateID = 0, .ActionType = 0, .ActionStartTime = "080000", .ActionEndTime = "090000", .ActionOrder = ""})
        Assert.True(plans.SavePlans())

        plans = New ClsPlans()
        plans.RemovePlan(0)
        ' After RemovePlan there is no plan 0 in memory to update, so UpdatePlan returns False.
        Assert.False(plans.UpdatePlan(New ClsPlans.PlanInfo With {.PlanID = 0, .PlanName = "q", .DeviceID = 1}))
        Assert.True(plans.SavePlans())
        ' One SavePlans must empty the plans table and also the dates and actions that belonged to
        ' the removed plan.
        For Each t In {"dt_plans", "dt_plan_dates", "dt_plan_acts"}
            ' CLng turns whatever integer type count(*) comes back as into a Long, to match 0L.
            Assert.Equal(0L, CLng(G_DBWorker.GetDataSet("select count(*) from " & t).Tables(0).Rows(0)(0)))
        Next
    End Sub

    <Fact>
    Public Sub RestoringFromAMissingFileFailsAndKeepsTheTable()
        Dim devices As New ClsDBDevices()
        devices.Add(New ClsDBDevices.DBDeviceInfo With {.DeviceID = 0, .DeviceName = "Gate", .DeviceIP = "", .DeviceMAC = "", .DeviceSN = "", .UserName = "", .Password = ""})
        devices.SaveDevices()
        ' The "none" subfolder is never created, so there is no file to read and RestoreDevices
        ' returns False.
        Assert.False(devices.RestoreDevices(m_Dir & "\none\dt_devices.json"))
        ' The saved device is still readable after the failed restore.
        Assert.Equal("Gate", New ClsDBDevices().Item(0).DeviceName)
    End Sub

End Class
