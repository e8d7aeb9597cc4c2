Imports System.IO
Imports System.Reflection
Imports System.Text
Imports Xunit
Imports MIBELIA

''' <summary>
''' The globals ModMain.Main sets up to the login, on a temp Data folder holding what the build lays
''' beside the program (Script\table\*.sql, lang.db), with data.db made from the scripts as a first
''' start makes it. The folders the config names are put under that Data folder: under the test host
''' Application.StartupPath is not the program's folder.
''' </summary>
Friend Module StartedGlobals

    Friend Function Make() As String
        Dim shipped As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data")
        Dim dir As String = Path.Combine(Path.GetTempPath(), "mibelia-login-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(dir, "Script", "table"))
        For Each f In Directory.GetFiles(Path.Combine(shipped, "Script", "table"))
            File.Copy(f, Path.Combine(dir, "Script", "table", Path.GetFileName(f)))
        Next
        File.Copy(Path.Combine(shipped, "lang.db"), Path.Combine(dir, "lang.db"))

        G_DataDirPath = dir
        G_DBWorker = New GSDBLib.ClsDBWorker()
        G_DBWorker.CreateDB(G_DataDirPath & "\data.db")
        G_DBWorker.ConnectionDB(G_DataDirPath & "\data.db")
        For Each dbscript As String In Directory.GetFiles(G_DataDirPath & "\Script\table")
            G_DBWorker.ExecuteNonQuery(File.ReadAllText(dbscript, Encoding.UTF8))
        Next
        G_Config = New ClsDBConfig()
        For Each sub_ In {"Logs", "Pictures", "Records"}
            Directory.CreateDirectory(Path.Combine(dir, sub_))
        Next
        G_Config.LogFolder = Path.Combine(dir, "Logs")
        G_Config.PictureFolder = Path.Combine(dir, "Pictures")
        G_Config.RecordFolder = Path.Combine(dir, "Records")
        G_Config.RecordSaveAs = Path.Combine(dir, "Records")
        G_Log = New NorneTia.ClsLog()
        G_Log.Init(G_Config.LogFolder, "MIBELIA")
        G_LangWK = New GSLang.ClsLangWorker(G_DataDirPath & "\lang.db")
        G_LangWK.CurrentLangID = G_Config.CurrentLangID
        MireRen.ModAppCtl.G_LangWK = G_LangWK
        G_MSG_TITLE = "MIBELIA"
        G_SuperUser = New ClsDBUsers.DBUserInfo()
        G_SuperUser.Username = "vmsadmin"
        G_SuperUser.UserID = -888
        G_SuperUser.Password = "<SUPERUSER_PASSWORD>"
        G_Users = New ClsDBUsers()
        G_Presets = New ClsDBPresets()
        G_OSDs = New ClsDBOSDs()
        G_Host = New List(Of String) From {"127.0.0.1"}
        Return dir
    End Function

    ''' <summary>The preset icons the build lays beside the program, put where the code reads them:
    ''' Application.StartupPath, which under the test host is the host's own folder.</summary>
    Friend Sub ShipIcons()
        Dim icons As String = Path.Combine(Application.StartupPath, "data", "icons")
        Directory.CreateDirectory(icons)
        For Each f In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "icons"))
            File.Copy(f, Path.Combine(icons, Path.GetFileName(f)), True)
        Next
    End Sub

    Friend Sub Drop(dir As String)
        G_DBWorker.CloseDB()
        Try
            Directory.Delete(dir, True)
        Catch
        End Try
    End Sub

    ''' <summary>A user as FrmReg's Add mode stores one.</summary>
    Friend Sub AddUser(name As String, pwd As String, ques As String, ans As String)
        Assert.True(G_Users.AddUser(New ClsDBUsers.DBUserInfo With {.UserID = -1, .Username = name, .Password = pwd, .Question = ques, .Answer = ans}))
    End Sub

    Friend Function Msg(key As String) As String
        Return G_LangWK.GetUnit("msgs").GetUnit(key).GetText()
    End Function

End Module

''' <summary>
''' Drives the program's modal dialogs from a test. While it lives, every message box that comes up
''' (SysMsgBox's plain Form, or MessageBox.Show's) is answered with its default button and its text
''' kept in Boxes; When runs a step on the first shown form of a type. A step that throws, or 15 s
''' without an end, cancels every open dialog, and Show then throws: a broken job fails its test alone.
''' </summary>
Friend Class Dialogs
    Implements IDisposable

    Public ReadOnly Boxes As New List(Of String)
    ''' <summary>The text of MessageBox.Show's own form (Mono's), which draws it rather than a label.</summary>
    Private Shared ReadOnly s_MessageBoxText As FieldInfo = GetType(MessageBox).GetNestedType("MessageBoxForm", BindingFlags.NonPublic).GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
    Private ReadOnly m_Timer As New Timer With {.Interval = 50}
    Private ReadOnly m_Timers As New List(Of Timer)
    Private ReadOnly m_Deadline As Date = Now.AddSeconds(15)
    Private m_Failure As Exception

    Public Sub New()
        AddHandler m_Timer.Tick, AddressOf AnswerBoxes
        m_Timer.Start()
    End Sub

    Private Sub AnswerBoxes(sender As Object, e As EventArgs)
        If Now > m_Deadline AndAlso m_Failure Is Nothing Then Fail(New TimeoutException("A dialog was left open."))
        Dim box = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) (f.GetType() Is GetType(Form) OrElse f.GetType() Is s_MessageBoxText.DeclaringType) AndAlso f.Visible)
        If box Is Nothing Then Return
        Boxes.Add(If(box.GetType() Is GetType(Form), String.Join(" ", AllControls(box).OfType(Of Label)().Select(Function(l) l.Text)), CStr(s_MessageBoxText.GetValue(box))))
        CType(box.AcceptButton, Button).PerformClick()
    End Sub

    Private Sub Fail(ex As Exception)
        m_Failure = ex
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            f.DialogResult = DialogResult.Cancel
        Next
    End Sub

    Private Shared Function AllControls(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    ''' <summary>Runs step on the first shown form of type T, on its own timer (the step may open
    ''' further dialogs).</summary>
    Public Sub [When](Of T As Form)(stepOn As Action(Of T))
        Dim tmr As New Timer With {.Interval = 50}
        m_Timers.Add(tmr)
        AddHandler tmr.Tick, Sub()
                                 Dim frm = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible)
                                 If frm Is Nothing Then Return
                                 tmr.Stop()
                                 Try
                                     stepOn(frm)
                                 Catch ex As Exception
                                     Fail(ex)
                                 End Try
                             End Sub
        tmr.Start()
    End Sub

    ''' <summary>ShowDialog, then the failure of a step, if any.</summary>
    Public Function Show(frm As Form) As DialogResult
        Dim result = frm.ShowDialog()
        If m_Failure IsNot Nothing Then Throw New Exception("A dialog step failed.", m_Failure)
        Return result
    End Function

    ''' <summary>What a click on the link does: LinkLabel raises LinkClicked.</summary>
    Public Shared Sub Click(lnk As LinkLabel)
        GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.Instance Or BindingFlags.NonPublic).
            Invoke(lnk, {New LinkLabelLinkClickedEventArgs(lnk.Links(0))})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Timer.Dispose()
        m_Timers.ForEach(Sub(t) t.Dispose())
    End Sub

End Class

''' <summary>The login dialog as ModMain.LogIn opens it, and the register and forgotten-password dialogs it opens.</summary>
Public Class LoginTests
    Implements IDisposable

    Private ReadOnly m_Dir As String = StartedGlobals.Make()
    Private ReadOnly m_Dialogs As New Dialogs()

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Dialogs.Dispose()
        StartedGlobals.Drop(m_Dir)
    End Sub

    ''' <summary>ModMain.LogIn: New, Init, SetLoginMode(Login); then AutoLogin, else the dialog.</summary>
    Private Shared Function NewLogin() As FrmLogin
        Dim frm As New FrmLogin()
        frm.Init()
        frm.SetLoginMode(CtlUserInfo.UserInfoDisplayModeEnum.Login)
        Return frm
    End Function

    Private Shared Sub Type(frm As FrmLogin, name As String, pwd As String)
        frm.CtlUserInfo1.Username = name
        frm.CtlUserInfo1.Password = pwd
    End Sub

    <Fact>
    Public Sub GoodLoginSetsTheUserAndRemembersForAutoLogin()
        StartedGlobals.AddUser("alice1", "pw123", "pet", "cat")
        Using frm = NewLogin()
            Assert.False(frm.AutoLogin())
            m_Dialogs.When(Of FrmLogin)(Sub(f)
                                            Type(f, "alice1", "pw123")
                                            f.ChkRememberPwd.Checked = True
                                            f.ChkAutoLogin.Checked = True
                                            f.BtnLogin.PerformClick()
                                        End Sub)
            Assert.Equal(DialogResult.OK, m_Dialogs.Show(frm))
        End Using
        Assert.Empty(m_Dialogs.Boxes)
        Assert.Equal("alice1", G_Users.CurrentLoginUser.Username)

        ' The next start logs in without the dialog, from what dt_config keeps.
        G_Users.CurrentLoginUser = Nothing
        G_Config = New ClsDBConfig()
        Using frm = NewLogin()
            Assert.True(frm.AutoLogin())
        End Using
        Assert.Equal("alice1", G_Users.CurrentLoginUser.Username)
    End Sub

    <Fact>
    Public Sub WrongPasswordAndEmptyNameAreRefused()
        StartedGlobals.AddUser("alice1", "pw123", "pet", "cat")
        Dim pwdLeft As String = Nothing
        Using frm = NewLogin()
            m_Dialogs.When(Of FrmLogin)(Sub(f)
                                            Type(f, "alice1", "wrong1")
                                            f.BtnLogin.PerformClick()
                                            pwdLeft = f.CtlUserInfo1.Password
                                            Type(f, "alice1", "PW123")
                                            f.BtnLogin.PerformClick()
                                            Type(f, "", "pw123")
                                            f.BtnLogin.PerformClick()
                                            f.DialogResult = DialogResult.Cancel
                                        End Sub)
            Assert.Equal(DialogResult.Cancel, m_Dialogs.Show(frm))
        End Using
        Assert.Equal({Msg("00007"), Msg("00007"), Msg("00000")}, m_Dialogs.Boxes)
        Assert.Equal("", pwdLeft)
        Assert.Null(G_Users.CurrentLoginUser)
    End Sub

    ''' <summary>Twice, as after a log off: the login hands on the superuser Main set up.</summary>
    <Fact>
    Public Sub SuperUserLogsInWithTheCodesPassword()
        Dim pwd As String = G_SuperUser.Password
        For Each attempt In {1, 2}
            Using frm = NewLogin()
                m_Dialogs.When(Of FrmLogin)(Sub(f)
                                                Type(f, "vmsadmin", pwd)
                                                f.BtnLogin.PerformClick()
                                            End Sub)
                Assert.Equal(DialogResult.OK, m_Dialogs.Show(frm))
            End Using
            Assert.Same(G_SuperUser, G_Users.CurrentLoginUser)
            Assert.Equal({"vmsadmin", "-888"}, {G_SuperUser.Username, CStr(G_SuperUser.UserID)})
        Next
    End Sub

    <Fact>
    Public Sub RegisterAddsTheUserToTheDatabase()
        StartedGlobals.AddUser("alice1", "pw123", "pet", "cat")
        Dim nameLeft As String = Nothing
        Using frm = NewLogin()
            m_Dialogs.When(Of FrmLogin)(Sub(f)
                                            m_Dialogs.When(Of FrmReg)(Sub(r)
                                                                          ' A taken name and an unmatched confirmation are refused together.
                                                                          Dim u = r.CtlUserInfo1
                                                                          u.Username = "alice1" : u.Password = "pw1" : u.Password1 = "pw2" : u.Question = "pet" : u.Answer = "dog"
                                                                          r.BtnConfirm.PerformClick()
                                                                          u.Username = "bob123" : u.Password1 = "pw1"
                                                                          r.BtnConfirm.PerformClick()
                                                                      End Sub)
                                            Dialogs.Click(f.LnkRegister)
                                            nameLeft = f.CtlUserInfo1.Username
                                            f.DialogResult = DialogResult.Cancel
                                        End Sub)
            m_Dialogs.Show(frm)
        End Using
        Assert.Equal({Msg("00002") & vbNewLine & Msg("00005")}, m_Dialogs.Boxes)
        Assert.Equal("bob123", nameLeft)
        Dim stored = New ClsDBUsers().GetUserInfo("bob123")
        Assert.Equal({"pw1", "pet", "dog"}, {stored.Password, stored.Question, stored.Answer})
        Assert.Equal("pw123", G_Users.GetUserInfo("alice1").Password)
    End Sub

    <Fact>
    Public Sub ForgottenPasswordIsSetAfterTheRightAnswer()
        StartedGlobals.AddUser("alice1", "pw123", "pet", "cat")
        Using frm = NewLogin()
            m_Dialogs.When(Of FrmLogin)(Sub(f)
                                            ' An unknown user gets no form.
                                            Type(f, "nobody1", "")
                                            Dialogs.Click(f.LnkForgot)
                                            m_Dialogs.When(Of FrmReg)(Sub(r)
                                                                          Dim u = r.CtlUserInfo1
                                                                          u.Password = "newpw1" : u.Password1 = "newpw1" : u.Answer = "dog"
                                                                          r.BtnConfirm.PerformClick()
                                                                          u.Answer = "cat"
                                                                          r.BtnConfirm.PerformClick()
                                                                      End Sub)
                                            Type(f, "alice1", "")
                                            Dialogs.Click(f.LnkForgot)
                                            f.DialogResult = DialogResult.Cancel
                                        End Sub)
            m_Dialogs.Show(frm)
        End Using
        Assert.Equal({Msg("00008"), Msg("00032")}, m_Dialogs.Boxes)
        Dim stored = New ClsDBUsers().GetUserInfo("alice1")
        Assert.Equal({"newpw1", "pet", "cat"}, {stored.Password, stored.Question, stored.Answer})
    End Sub

End Class
