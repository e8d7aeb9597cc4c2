Imports ListItem = System.Web.UI.WebControls.ListItem

''' <summary>
''' A grid whose DataGridViewColumnEx cells are edited in place by an editor laid over the cell, as
''' the column's InputMode says: a text box held to the column's TextFormat, a list of the column's
''' DataTable (shown TextField, kept ValueField) or a date or time picker. The editor opens on
''' DisplayInput, or on a click, while the grid's and the column's AllowEdit and AllowDisplayInput
''' are all set. Enter or leaving the editor takes the input, Escape drops it; either way
''' CellInputCompleted follows. A taken input leaves the shown text in the cell's Value and, for a
''' list or picker, the value or Date in its Tag.
''' </summary>
Public Class CtlDataGridViewEx
    Inherits DataGridView

    Private m_Txt As TextBox
    Private m_Cbo As ComboBox
    Private m_Dtp As DateTimePicker
    Private m_Editor As Control
    Private m_Cell As DataGridViewCell
    Private m_OldValue As String

    Public Event CellInputCompleted(cell As DataGridViewCell, cancelled As Boolean, changed As Boolean)

    Public Property AllowEdit As Boolean
    Public Property AllowDisplayInput As Boolean
    ''' <summary>After Enter, the editor opens again on the next row's cell.</summary>
    Public Property AllowContinueInput As Boolean
    ''' <summary>Whether the grid's own cell editing is on (the opposite of ReadOnly).</summary>
    Public Property AllowUserToEditRows As Boolean
        Get
            Return Not [ReadOnly]
        End Get
        Set(value As Boolean)
            [ReadOnly] = Not value
        End Set
    End Property

    ''' <summary>Adds a row at the end and returns it.</summary>
    Public Function AddNewRow() As DataGridViewRow
        Return Rows(Rows.Add())
    End Function

    ''' <summary>Inserts a row so that it has the given index, and returns it.</summary>
    Public Function InsertNewRow(index As Integer) As DataGridViewRow
        Rows.Insert(index, 1)
        Return Rows(index)
    End Function

    Protected Overrides Sub OnCellClick(e As DataGridViewCellEventArgs)
        ' The caller's handler runs first: it may allow editing for the cell just clicked.
        MyBase.OnCellClick(e)
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then DisplayInput(e.RowIndex, e.ColumnIndex)
    End Sub

    ''' <summary>Opens the editor for a cell; selectAll selects the text of a text editor.</summary>
    Public Sub DisplayInput(rowIndex As Integer, columnIndex As Integer, Optional selectAll As Boolean = False)
        If Not (AllowEdit AndAlso AllowDisplayInput) Then Return
        If rowIndex < 0 OrElse rowIndex >= Rows.Count OrElse columnIndex < 0 OrElse columnIndex >= Columns.Count Then Return
        Dim col = TryCast(Columns(columnIndex), DataGridViewColumnEx)
        If col Is Nothing OrElse Not (col.AllowEdit AndAlso col.AllowDisplayInput) Then Return
        EndInput(False, False)
        Dim cell As DataGridViewCell = Rows(rowIndex).Cells(columnIndex)
        Dim shown As String = If(cell.Value Is Nothing, "", cell.Value.ToString())
        Select Case col.InputMode
            Case DataGridViewColumnEx.InputModeEnum.TextBox
                If m_Txt Is Nothing Then m_Txt = NewEditor(New TextBox)
                m_Txt.Text = shown
                If selectAll Then m_Txt.SelectAll() Else m_Txt.Select(shown.Length, 0)
                m_OldValue = shown
                m_Editor = m_Txt
            Case DataGridViewColumnEx.InputModeEnum.ComboBox
                If m_Cbo Is Nothing Then m_Cbo = NewEditor(New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList})
                m_Cbo.Items.Clear()
                If col.DataTable IsNot Nothing Then
                    For Each row As DataRow In col.DataTable.Rows
                        m_Cbo.Items.Add(New ListItem(CStr(row(col.TextField)), CStr(row(col.ValueField))))
                    Next
                End If
                ' The cell's value is found by its Tag, else by its text as a value, else as a text.
                Dim key As String = If(cell.Tag Is Nothing, shown, cell.Tag.ToString())
                Dim items = m_Cbo.Items.Cast(Of ListItem)().ToList()
                Dim found = If(items.FirstOrDefault(Function(i) i.Value = key), items.FirstOrDefault(Function(i) i.Text = shown))
                m_Cbo.SelectedItem = found
                m_OldValue = If(found Is Nothing, "", found.Value)
                m_Editor = m_Cbo
            Case DataGridViewColumnEx.InputModeEnum.DateBox, DataGridViewColumnEx.InputModeEnum.TimeBox, DataGridViewColumnEx.InputModeEnum.DateTimeBox
                If m_Dtp Is Nothing Then m_Dtp = NewEditor(New DateTimePicker With {.Format = DateTimePickerFormat.Custom})
                m_Dtp.CustomFormat = PickerFormat(col.InputMode)
                m_Dtp.ShowUpDown = col.InputMode = DataGridViewColumnEx.InputModeEnum.TimeBox
                Dim d As Date = If(TypeOf cell.Tag Is Date, CDate(cell.Tag), If(IsDate(shown), CDate(shown), Now))
                m_Dtp.Value = If(d < DateTimePicker.MinimumDateTime, DateTimePicker.MinimumDateTime, d)
                m_OldValue = Format(m_Dtp.Value, m_Dtp.CustomFormat)
                m_Editor = m_Dtp
            Case Else
                Return
        End Select
        Dim r As Rectangle = GetCellDisplayRectangle(columnIndex, rowIndex, False)
        If r.IsEmpty AndAlso Rows(rowIndex).Visible Then
            FirstDisplayedScrollingRowIndex = rowIndex
            r = GetCellDisplayRectangle(columnIndex, rowIndex, False)
        End If
        m_Cell = cell
        m_Editor.Bounds = r
        m_Editor.Visible = True
        m_Editor.BringToFront()
        m_Editor.Focus()
    End Sub

    Private Shared Function PickerFormat(mode As DataGridViewColumnEx.InputModeEnum) As String
        Select Case mode
            Case DataGridViewColumnEx.InputModeEnum.TimeBox : Return "HH:mm:ss"
            Case DataGridViewColumnEx.InputModeEnum.DateTimeBox : Return "yyyy/MM/dd HH:mm:ss"
            Case Else : Return "yyyy/MM/dd"
        End Select
    End Function

    Private Function NewEditor(Of T As Control)(editor As T) As T
        editor.Visible = False
        Controls.Add(editor)
        AddHandler editor.KeyDown, AddressOf Editor_KeyDown
        ' Only the open editor's leave ends the input (a hidden one may still lose the focus late).
        AddHandler editor.Leave, Sub(s, e)
                                     If s Is m_Editor Then EndInput(False, False)
                                 End Sub
        If TypeOf editor Is TextBox Then AddHandler editor.KeyPress, AddressOf Txt_KeyPress
        Return editor
    End Function

    Private Sub Txt_KeyPress(sender As Object, e As KeyPressEventArgs)
        If m_Cell Is Nothing OrElse Char.IsControl(e.KeyChar) Then Return
        Dim col = DirectCast(Columns(m_Cell.ColumnIndex), DataGridViewColumnEx)
        Dim newText As String = m_Txt.Text.Remove(m_Txt.SelectionStart, m_Txt.SelectionLength).Insert(m_Txt.SelectionStart, e.KeyChar)
        If Not IsValidText(col.TextFormat, col.Decimals, newText) Then e.Handled = True
    End Sub

    Private Sub Editor_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode <> Keys.Enter AndAlso e.KeyCode <> Keys.Escape Then Return
        e.Handled = True
        e.SuppressKeyPress = True
        EndInput(e.KeyCode = Keys.Escape, e.KeyCode = Keys.Enter AndAlso AllowContinueInput)
    End Sub

    ''' <summary>Closes the open editor, takes its input unless cancelled, and reports the cell.</summary>
    Private Sub EndInput(cancelled As Boolean, continueInput As Boolean)
        Dim cell As DataGridViewCell = m_Cell
        If cell Is Nothing Then Return
        ' Cleared first: hiding the editor moves the focus, and its Leave must find nothing open.
        m_Cell = Nothing
        Dim changed As Boolean = False
        If Not cancelled Then
            Dim newValue As String = m_OldValue
            If m_Editor Is m_Txt Then
                newValue = m_Txt.Text
                cell.Value = newValue
            ElseIf m_Editor Is m_Cbo Then
                Dim item = TryCast(m_Cbo.SelectedItem, ListItem)
                If item IsNot Nothing Then
                    newValue = item.Value
                    cell.Value = item.Text
                    cell.Tag = item.Value
                End If
            Else
                newValue = Format(m_Dtp.Value, m_Dtp.CustomFormat)
                cell.Value = newValue
                cell.Tag = m_Dtp.Value
            End If
            changed = newValue <> m_OldValue
        End If
        m_Editor.Visible = False
        RaiseEvent CellInputCompleted(cell, cancelled, changed)
        If continueInput AndAlso cell.RowIndex + 1 < Rows.Count Then DisplayInput(cell.RowIndex + 1, cell.ColumnIndex)
    End Sub

End Class
