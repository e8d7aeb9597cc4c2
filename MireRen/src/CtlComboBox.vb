Imports ListItem = System.Web.UI.WebControls.ListItem

''' <summary>
''' A captioned combo box whose items are ListItems (shown text, kept value): callers add, find,
''' rename and remove items by value and select by value.
''' </summary>
Public Class CtlComboBox
    Inherits CtlBaseWithCaption

    Private ReadOnly m_Cbo As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}

    Public Event SelectedIndexChanged As EventHandler
    Public Event DrawItem As DrawItemEventHandler
    Public Event MeasureItem As MeasureItemEventHandler
    Public Event DropDown As EventHandler

    Public Sub New()
        SetEditor(m_Cbo)
        AddHandler m_Cbo.SelectedIndexChanged, Sub(s, e) RaiseEvent SelectedIndexChanged(Me, e)
        AddHandler m_Cbo.DrawItem, Sub(s, e) RaiseEvent DrawItem(Me, e)
        AddHandler m_Cbo.MeasureItem, Sub(s, e) RaiseEvent MeasureItem(Me, e)
        AddHandler m_Cbo.DropDown, Sub(s, e) RaiseEvent DropDown(Me, e)
    End Sub

    ''' <summary>The value of an item: a ListItem's Value, else the item's own text.</summary>
    Private Shared Function ItemValue(item As Object) As String
        If TypeOf item Is ListItem Then Return DirectCast(item, ListItem).Value
        Return If(item Is Nothing, "", item.ToString())
    End Function

    Private Function IndexOfValue(value As String) As Integer
        For i As Integer = 0 To m_Cbo.Items.Count - 1
            If ItemValue(m_Cbo.Items(i)) = value Then Return i
        Next
        Return -1
    End Function

    ''' <summary>Adds an item at index, or at the end for -1.</summary>
    Public Sub AddItem(text As String, value As String, Optional index As Integer = -1)
        Dim item As New ListItem(text, value)
        If index < 0 OrElse index >= m_Cbo.Items.Count Then m_Cbo.Items.Add(item) Else m_Cbo.Items.Insert(index, item)
    End Sub

    Public Function GetItemValue(index As Integer) As String
        Return ItemValue(m_Cbo.Items(index))
    End Function

    ''' <summary>Gives the item with this value a new text (nothing happens if there is none).</summary>
    Public Sub SetItemText(value As String, text As String)
        Dim i As Integer = IndexOfValue(value)
        If i < 0 Then Return
        ' Assigned anew so that the list shows the new text.
        m_Cbo.Items(i) = New ListItem(text, value)
    End Sub

    Public Sub RemoveItem(value As String)
        Dim i As Integer = IndexOfValue(value)
        If i >= 0 Then m_Cbo.Items.RemoveAt(i)
    End Sub

    ''' <summary>
    ''' The selected item's value ("" with none). Setting selects the item with that value; a value
    ''' no item has leaves a drop-down list as it is (the forms' designer code sets such values on
    ''' filled lists), and an editable box shows it as its text with no item selected.
    ''' </summary>
    Public Property SelectedValue As String
        Get
            If m_Cbo.SelectedIndex < 0 Then Return If(m_Cbo.DropDownStyle = ComboBoxStyle.DropDownList, "", m_Cbo.Text)
            Return ItemValue(m_Cbo.SelectedItem)
        End Get
        Set(value As String)
            Dim i As Integer = IndexOfValue(value)
            If i < 0 AndAlso m_Cbo.DropDownStyle = ComboBoxStyle.DropDownList Then Return
            m_Cbo.SelectedIndex = i
            If i < 0 AndAlso m_Cbo.DropDownStyle <> ComboBoxStyle.DropDownList Then m_Cbo.Text = value
        End Set
    End Property

    Public ReadOnly Property Items As ComboBox.ObjectCollection
        Get
            Return m_Cbo.Items
        End Get
    End Property
    Public Property SelectedIndex As Integer
        Get
            Return m_Cbo.SelectedIndex
        End Get
        Set(value As Integer)
            m_Cbo.SelectedIndex = value
        End Set
    End Property
    Public Property SelectedItem As Object
        Get
            Return m_Cbo.SelectedItem
        End Get
        Set(value As Object)
            m_Cbo.SelectedItem = value
        End Set
    End Property
    ''' <summary>The selected part of an editable box's text (a drop-down list has none).</summary>
    Public Property SelectedText As String
        Get
            Return If(m_Cbo.DropDownStyle = ComboBoxStyle.DropDownList, "", m_Cbo.SelectedText)
        End Get
        Set(value As String)
            If m_Cbo.DropDownStyle <> ComboBoxStyle.DropDownList Then m_Cbo.SelectedText = value
        End Set
    End Property
    Public Property DrawMode As DrawMode
        Get
            Return m_Cbo.DrawMode
        End Get
        Set(value As DrawMode)
            m_Cbo.DrawMode = value
        End Set
    End Property
    Public Property DropDownStyle As ComboBoxStyle
        Get
            Return m_Cbo.DropDownStyle
        End Get
        Set(value As ComboBoxStyle)
            m_Cbo.DropDownStyle = value
        End Set
    End Property
    Public Property DropDownHeight As Integer
        Get
            Return m_Cbo.DropDownHeight
        End Get
        Set(value As Integer)
            m_Cbo.DropDownHeight = value
        End Set
    End Property
    Public Property DropDownWidth As Integer
        Get
            Return m_Cbo.DropDownWidth
        End Get
        Set(value As Integer)
            m_Cbo.DropDownWidth = value
        End Set
    End Property
    Public Property DroppedDown As Boolean
        Get
            Return m_Cbo.DroppedDown
        End Get
        Set(value As Boolean)
            m_Cbo.DroppedDown = value
        End Set
    End Property
    Public Property ItemHeight As Integer
        Get
            Return m_Cbo.ItemHeight
        End Get
        Set(value As Integer)
            m_Cbo.ItemHeight = value
        End Set
    End Property
    Public Property MaxDropDownItems As Integer
        Get
            Return m_Cbo.MaxDropDownItems
        End Get
        Set(value As Integer)
            m_Cbo.MaxDropDownItems = value
        End Set
    End Property

End Class
