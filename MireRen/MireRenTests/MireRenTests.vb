Imports System.Reflection
Imports MireRen
Imports Xunit
Imports ListItem = System.Web.UI.WebControls.ListItem

' WinForms and the shared licence holder: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>A licence that grants every key: for these tests only.</summary>
Friend Class GrantingLicense
    Inherits GSLicense.ClsLicense
    Public Sub New()
        MyBase.New("")
    End Sub
    ''' <summary>
    ''' Overrides the base check so every key passes;
    ''' CtlDataGridViewEx_EditsCellsByTheColumnsInputMode puts an instance in ModAppCtl.G_License so
    ''' that DataGridViewColumnEx can be constructed.
    ''' </summary>
    Public Overrides ReadOnly Property IsAuthorization(key As String) As Boolean
        Get
            Return True
        End Get
    End Property
End Class

''' <summary>
''' Drives the MireRen controls without a message loop: keys reach them through their protected
''' On... handlers by reflection, and tests that touch the shared ModAppCtl.G_License save it first
''' and put it back in a Finally block.
''' </summary>
Public Class MireRenTests

    ''' <summary>Calls a control's protected On... method, as its own message handling would.</summary>
    Private Shared Sub Raise(target As Control, method As String, e As EventArgs)
        ' Looking the method up on Control is enough: Invoke on a virtual method dispatches to the
        ' target's own override.
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {e})
    End Sub

    ''' <summary>Types text key by key into a text box, as the native box would take unrefused keys.</summary>
    Private Shared Sub Type(box As TextBox, text As String)
        For Each c As Char In text
            ' A fresh KeyPressEventArgs for each character, so a Handled flag set for one key does
            ' not carry over to the next.
            Dim e As New KeyPressEventArgs(c)
            Raise(box, "OnKeyPress", e)
            ' SelectedText inserts at the caret and replaces any selection, as the native edit
            ' does; a handled key is dropped.
            If Not e.Handled Then box.SelectedText = c
        Next
    End Sub

    Private Shared Sub PressKey(target As Control, key As Keys)
        ' Only KeyDown is raised, with no KeyPress or KeyUp after it, so Enter and Escape must be
        ' acted on in the controls' KeyDown handling.
        Raise(target, "OnKeyDown", New KeyEventArgs(key))
    End Sub

    Private Shared Function Inner(Of T As Control)(ctl As Control) As T
        ' All direct children are checked before any descent, and ctl itself is never returned;
        ' Nothing comes back when no T lies anywhere below.
        Dim found = ctl.Controls.OfType(Of T)().FirstOrDefault()
        If found IsNot Nothing Then Return found
        ' Select is lazy and FirstOrDefault stops at the first hit, so later branches are not
        ' searched.
        Return ctl.Controls.Cast(Of Control)().Select(Function(c) Inner(Of T)(c)).FirstOrDefault(Function(c) c IsNot Nothing)
    End Function

    <Fact>
    Public Sub CtlTextBox_RefusesTypedKeysThatBreakItsFormat()
        Dim ctl As New CtlTextBox With {.TextFormat = ModAppCtl.TextFormatEnum.UnsignedIntNumber}
        Dim seen As New Text.StringBuilder
        AddHandler ctl.KeyPress, Sub(s, e) seen.Append(e.KeyChar)
        Type(Inner(Of TextBox)(ctl), "12a.3")
        Assert.Equal("123", ctl.Text)
        ' The caller hears only the keys the box took.
        Assert.Equal("123", seen.ToString())

        ' Traced: "-" leads, "1", ".", "2" are taken, the second "." is refused, "3" fills the
        ' second decimal, and "4" and "5" are refused past Decimals = 2, giving "-1.23".
        ctl = New CtlTextBox With {.TextFormat = ModAppCtl.TextFormatEnum.Float, .Decimals = 2}
        Type(Inner(Of TextBox)(ctl), "-1.2.345")
        Assert.Equal("-1.23", ctl.Text)

        ctl = New CtlTextBox With {.TextFormat = ModAppCtl.TextFormatEnum.T_字符}
        Type(Inner(Of TextBox)(ctl), "a-1.x")
        Assert.Equal("a-1.x", ctl.Text)
    End Sub

    <Fact>
    Public Sub CtlIPv4Box_KeepsToItsAddressKind()
        Dim host As New CtlIPv4Box With {.Ipv4Type = CtlIPv4Box.Ipv4TypeEnum.ENUM_IPADDRESS_ADDRESS}
        ' Key by key: "0" is taken and its "." refused; "19" joins it; "2" would make 0192; "168."
        ' passes; the third "0" of 300 is refused; "1" is taken, the next "." would open a fifth
        ' part, and "2" joins the "1".
        Type(Inner(Of TextBox)(host), "0.192.168.300.1.2")
        ' "0." is no host's start, 0192 and 300 no parts, and a fifth part is refused.
        Assert.Equal("019.168.30.12", host.Text)
        Dim mask As New CtlIPv4Box With {.Ipv4Type = CtlIPv4Box.Ipv4TypeEnum.Mask}
        Type(Inner(Of TextBox)(mask), "255.253")
        ' The "3" is refused, since 253 is no mask part.
        Assert.Equal("255.25", mask.Text)
        ' Clearing the text puts the caret back at the start for the next typing.
        mask.Text = ""
        ' After a part below 255 only zeros may follow.
        Type(Inner(Of TextBox)(mask), "255.240.80")
        ' "8" is refused after the 240, and the "0" that follows is taken.
        Assert.Equal("255.240.0", mask.Text)
    End Sub

    <Fact>
    Public Sub CtlComboBox_FindsRenamesAndRemovesItemsByValue()
        Dim cbo As New CtlComboBox
        Dim changes As New List(Of Object)
        AddHandler cbo.SelectedIndexChanged, Sub(s, e) changes.Add(s)
        ' An index of -1, like an omitted one, appends; index 0 at the next AddItem puts "9" ahead
        ' of the other two.
        cbo.AddItem("Daily", "0", -1)
        cbo.AddItem("Weekly", "1")
        cbo.AddItem("First", "9", 0)
        Assert.Equal({"9", "0", "1"}, Enumerable.Range(0, cbo.Items.Count).Select(Function(i) cbo.GetItemValue(i)))

        cbo.SelectedValue = "1"
        ' Selecting by value finds the item with value "1" at index 2 and raises
        ' SelectedIndexChanged exactly once, with the combo as sender.
        Assert.Equal(2, cbo.SelectedIndex)
        Assert.Equal("Weekly", DirectCast(cbo.Items(2), ListItem).Text)
        Assert.Same(cbo, Assert.Single(changes))

        ' A new text keeps the item and the selection.
        cbo.SetItemText("1", "Every week")
        Assert.Equal("1", cbo.SelectedValue)
        Assert.Equal("Every week", cbo.Items(2).ToString())

        cbo.RemoveItem("9")
        ' Removing the head item shifts the selected item from index 2 to 1 while keeping it
        ' selected.
        Assert.Equal(1, cbo.SelectedIndex)
        ' A value no item has leaves the list's selection.
        cbo.SelectedValue = "7"
        Assert.Equal("1", cbo.SelectedValue)
    End Sub

    <Fact>
    Public Sub CtlDateTimeBox_GivesItsValueAsDigits()
        Dim dt As New CtlDateTimeBox With {.DateTimeStyle = CtlDateTimeBox.DateTimeStyleEnum.Time}
        Dim changed As Integer
        AddHandler dt.ValueChanged, Sub(s, e) changed += 1
        ' The setter raises ValueChanged once; HHmmss and yyyyMMddHHmmss are both formatted from
        ' this one Date.
        dt.Value = New Date(2024, 3, 7, 8, 5, 9)
        Assert.Equal("080509", dt.HHmmss)
        Assert.Equal("20240307080509", dt.yyyyMMddHHmmss)
        Assert.Equal(1, changed)

        ' The user's time in the picker becomes the value, on the date the box holds.
        Dim pickers = Inner(Of Panel)(dt).Controls.OfType(Of DateTimePicker)()
        ' The up-down picker carries the time part; its date (2000-01-01) is ignored, and only
        ' 23:59:58 is put onto 2024-03-07.
        pickers.Single(Function(p) p.ShowUpDown).Value = New Date(2000, 1, 1, 23, 59, 58)
        Assert.Equal("20240307235958", dt.yyyyMMddHHmmss)
        Assert.Equal(2, changed)

        ' A time that failed to parse (Date.MinValue) is kept and shown at the pickers' lowest date.
        dt.Value = Nothing
        Assert.Equal("000000", dt.HHmmss)
        Assert.Equal(Date.MinValue, dt.Value)
    End Sub

    <Fact>
    Public Sub CtlScrollTextBox_KeepsItsValueInRangeAndTakesTypedNumbers()
        ' Maximum goes first so that 40 is in range when Value is set.
        Dim st As New CtlScrollTextBox With {.Maximum = 50, .Value = 40}
        Dim completed As Integer
        AddHandler st.ValueChangeCompleted, Sub(s, e) completed += 1
        ' Lowering Maximum pulls Value from 40 down to 30; the count of one after the next Enter
        ' shows that this raises no ValueChangeCompleted.
        st.Maximum = 30
        Assert.Equal(30L, st.Value)

        Dim txt = Inner(Of TextBox)(st)
        txt.Text = ""
        Type(txt, "9x9")
        ' Enter commits the typed text, yet the value stays at the Maximum of 30 and the text is
        ' rewritten to "30"; ValueChangeCompleted fires all the same.
        PressKey(txt, Keys.Enter)
        Assert.Equal(30L, st.Value)
        Assert.Equal("30", st.Text)
        Assert.Equal(1, completed)

        ' Setting Text directly bypasses the key filter; Enter then commits 12.
        txt.Text = "12"
        PressKey(txt, Keys.Enter)
        Assert.Equal(12L, st.Value)
        Assert.Equal(2, completed)
    End Sub

    <Fact>
    Public Sub CtlPicButton_TurnsOverOnClickOnlyInCheckMode()
        Dim btn As New CtlPicButton
        Dim events As New List(Of Boolean)
        AddHandler btn.CheckedEvent, Sub(s, c) events.Add(c)
        ' Outside CheckMode a click leaves Checked false and raises no CheckedEvent.
        Raise(btn, "OnClick", EventArgs.Empty)
        Assert.False(btn.Checked)

        btn.CheckMode = True
        Raise(btn, "OnClick", EventArgs.Empty)
        Raise(btn, "OnClick", EventArgs.Empty)
        ' Checked is already false after the two clicks, so this assignment adds no third event.
        btn.Checked = False
        Assert.Equal({True, False}, events)
    End Sub

    <Fact>
    Public Sub DataGridViewColumnEx_IsRefusedByTheStandInLicence()
        Dim saved = ModAppCtl.G_License
        Try
            ' With no licence set, the column's constructor puts a ClsLicense into G_License,
            ' which refuses it, so construction throws "Unauthorized!".
            ModAppCtl.G_License = Nothing
            Dim ex = Assert.Throws(Of Exception)(Function() New DataGridViewColumnEx())
            Assert.Equal("Unauthorized!", ex.Message)
            Assert.IsType(Of GSLicense.ClsLicense)(ModAppCtl.G_License)
        Finally
            ModAppCtl.G_License = saved
        End Try
    End Sub

    <Fact>
    Public Sub CtlDataGridViewEx_EditsCellsByTheColumnsInputMode()
        Dim saved = ModAppCtl.G_License
        ' Installed before any DataGridViewColumnEx is constructed, since their construction
        ' checks G_License.
        ModAppCtl.G_License = New GrantingLicense
        ' The "text" and "value" columns feed the combo editor: the shown text goes to Value and
        ' the value to Tag.
        Dim types As New DataTable
        types.Columns.Add("text")
        types.Columns.Add("value")
        types.Rows.Add("Daily", "0")
        types.Rows.Add("Weekly", "1")
        types.Rows.Add("Other", "2")
        Dim frm As New Form With {.Width = 400, .Height = 300}
        Try
            Dim grid As New CtlDataGridViewEx With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToEditRows = False}
            Dim count As New DataGridViewColumnEx With {.Name = "Count", .InputMode = DataGridViewColumnEx.InputModeEnum.TextInput, .TextFormat = ModAppCtl.TextFormatEnum.Integer, .AllowEdit = True, .AllowDisplayInput = True}
            Dim kind As New DataGridViewColumnEx With {.Name = "Kind", .InputMode = DataGridViewColumnEx.InputModeEnum.InputCombo, .DataTable = types, .AllowEdit = True, .AllowDisplayInput = True}
            grid.Columns.AddRange(count, kind)
            frm.Controls.Add(grid)
            ' The form is shown so that the grid has a handle and cell rectangles for the editors
            ' to use.
            frm.Show()

            grid.AddNewRow().Cells(0).Value = "a"
            grid.AddNewRow().Cells(0).Value = "c"
            ' InsertNewRow(1) places its row between the two appended ones.
            grid.InsertNewRow(1).Cells(0).Value = "b"
            Assert.Equal({"a", "b", "c"}, grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)))

            Dim done As New List(Of Tuple(Of DataGridViewCell, Boolean, Boolean))
            AddHandler grid.CellInputCompleted, Sub(c, cancelled, changed) done.Add(Tuple.Create(c, cancelled, changed))
            ' Without the grid's leave nothing opens.
            grid.DisplayInput(1, 0)
            Dim editor = grid.Controls.OfType(Of TextBox)().SingleOrDefault()
            Assert.True(editor Is Nothing OrElse Not editor.Visible)

            grid.AllowEdit = True
            grid.AllowDisplayInput = True
            ' DisplayInput takes (row, column), while GetCellDisplayRectangle below takes (column,
            ' row).
            grid.DisplayInput(1, 0, True)
            ' Exactly one TextBox child acts as the shared editor; the Escape case below types
            ' into this same instance.
            editor = grid.Controls.OfType(Of TextBox)().Single()
            Assert.True(editor.Visible)
            Assert.Equal(grid.GetCellDisplayRectangle(0, 1, False).Location, editor.Location)
            Type(editor, "4x2")
            ' The Integer format drops "x"; Enter hides the editor, stores "42" and reports the
            ' cell as not cancelled but changed.
            PressKey(editor, Keys.Enter)
            Assert.False(editor.Visible)
            Assert.Equal("42", grid.Rows(1).Cells(0).Value)
            Assert.Equal(Tuple.Create(grid.Rows(1).Cells(0), False, True), done.Last())

            ' Escape drops the input.
            grid.DisplayInput(1, 0)
            Type(editor, "7")
            ' Escape hides the editor and leaves the stored value alone, reporting cancelled =
            ' True and changed = False.
            PressKey(editor, Keys.Escape)
            Assert.Equal("42", grid.Rows(1).Cells(0).Value)
            Assert.Equal(Tuple.Create(grid.Rows(1).Cells(0), True, False), done.Last())

            ' The list shows the column's table and starts at the cell's value; the choice leaves
            ' its text in Value and its value in Tag.
            grid.Rows(0).Cells(1).Value = "1"
            grid.DisplayInput(0, 1)
            Dim list = grid.Controls.OfType(Of ComboBox)().Single()
            Assert.True(list.Visible)
            Assert.Equal("Weekly", list.Text)
            list.SelectedIndex = 2
            ' Index 2 is "Other"/"2" in the types table.
            PressKey(list, Keys.Enter)
            Assert.Equal("Other", grid.Rows(0).Cells(1).Value)
            Assert.Equal("2", grid.Rows(0).Cells(1).Tag)
            Assert.Equal(Tuple.Create(grid.Rows(0).Cells(1), False, True), done.Last())
        Finally
            frm.Dispose()
            ' Restored after Dispose, in the Finally block, so that later tests see the licence
            ' they had before.
            ModAppCtl.G_License = saved
        End Try
    End Sub

    ''' <summary>Opens the message box by ask and presses the button with text on it.</summary>
    Private Shared Function Answer(Of T)(title As String, buttonText As String, ask As Func(Of T)) As T
        ' A WinForms Timer ticks on the UI thread, so it runs inside the modal loop that ask
        ' blocks in; it polls every 50 ms until a form with this title opens.
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 Dim frm = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Text = title)
                                 If frm Is Nothing Then Return
                                 ' Stopped before the click so that no further tick goes searching
                                 ' after the box has closed.
                                 tmr.Stop()
                                 Inner(Of FlowLayoutPanel)(frm).Controls.OfType(Of Button)().Single(Function(b) b.Text = buttonText).PerformClick()
                             End Sub
        ' Started before ask, because ask does not return until the box is answered.
        tmr.Start()
        Try
            Return ask()
        Finally
            tmr.Dispose()
        End Try
    End Function

    <Fact>
    Public Sub SysMsgBox_AnswersAreNumberedAsMsgBoxResult()
        Assert.Equal(SysMsgBoxResult.Yes, Answer("T1", "Yes", Function() SysMsgBox("Delete?", SysMsgBoxStyle.YesNo, "T1")))
        ' Callers pass VB's MsgBoxStyle and compare with vbYes/vbNo.
        Dim no As SysMsgBoxResult = Answer("T2", "No", Function() SysMsgBox("Delete?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "T2"))
        ' SysMsgBoxResult shares MsgBoxResult's numbers, so vbNo and MsgBoxResult.No compare equal
        ' to it.
        Assert.True(no = MsgBoxResult.No AndAlso no = vbNo)
        Assert.Equal(CInt(vbOK), CInt(Answer("T3", "OK", Function() SysMsgBox("Done", vbOKOnly + vbInformation, "T3"))))
        ' Cancel on the input box gives an empty string, while OK returns the default text "5".
        Assert.Equal("", Answer("T4", "Cancel", Function() SysInputBox("Delay?", "T4", "5", -1, -1, ModAppCtl.TextFormatEnum.Numeric)))
        Assert.Equal("5", Answer("T5", "OK", Function() SysInputBox("Delay?", "T5", "5", -1, -1, ModAppCtl.TextFormatEnum.Numeric)))
    End Sub

End Class
