Imports ListItem = System.Web.UI.WebControls.ListItem

''' <summary>
''' A captioned check box. As 复选框 it shows Text beside the box; as cmbBox the box stands beside a
''' drop-down list filled by ComboBoxFillData, whose selected value is Value and shown text Text.
''' </summary>
Public Class CtlCheckBox
    Inherits CtlBaseWithCaption

    Public Enum DisplayStyleEnum
        ''' <summary>A check box with its text.</summary>
        复选框
        ''' <summary>A check box with a drop-down list.</summary>
        cmbBox
    End Enum

    Public Enum CheckAlignEnum
        ''' <summary>The box in front (left) of the text or list.</summary>
        前景
        ''' <summary>The box behind (right of) the text or list.</summary>
        cmbBack
    End Enum

    Private ReadOnly m_Chk As New CheckBox With {.AutoSize = False, .Dock = DockStyle.Fill}
    Private ReadOnly m_Cbo As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Dock = DockStyle.Fill, .Visible = False}
    Private m_DisplayStyle As DisplayStyleEnum
    Private m_CheckAlign As CheckAlignEnum

    Public Sub New()
        Dim pl As New Panel
        pl.Controls.Add(m_Cbo)
        pl.Controls.Add(m_Chk)
        SetEditor(pl, m_Chk)
    End Sub

    Private Sub ApplyLayout()
        Dim list As Boolean = m_DisplayStyle = DisplayStyleEnum.cmbBox
        m_Cbo.Visible = list
        m_Chk.Dock = If(Not list, DockStyle.Fill, If(m_CheckAlign = CheckAlignEnum.cmbBack, DockStyle.Right, DockStyle.Left))
        m_Chk.Width = If(list, 18, m_Chk.Width)
        m_Chk.CheckAlign = If(m_CheckAlign = CheckAlignEnum.cmbBack, ContentAlignment.MiddleRight, ContentAlignment.MiddleLeft)
        m_Chk.TextAlign = If(m_CheckAlign = CheckAlignEnum.cmbBack, ContentAlignment.MiddleRight, ContentAlignment.MiddleLeft)
    End Sub

    ''' <summary>Fills the list from a table: one item per row, shown textField, kept valueField.</summary>
    Public Sub ComboBoxFillData(dt As DataTable, textField As String, valueField As String)
        m_Cbo.Items.Clear()
        For Each row As DataRow In dt.Rows
            m_Cbo.Items.Add(New ListItem(CStr(row(textField)), CStr(row(valueField))))
        Next
    End Sub

    Public Property Checked As Boolean
        Get
            Return m_Chk.Checked
        End Get
        Set(value As Boolean)
            m_Chk.Checked = value
        End Set
    End Property

    ''' <summary>The list's selected value; setting selects the item with that value, or none.</summary>
    Public Property Value As String
        Get
            Dim item = TryCast(m_Cbo.SelectedItem, ListItem)
            Return If(item Is Nothing, "", item.Value)
        End Get
        Set(value As String)
            m_Cbo.SelectedIndex = -1
            For i As Integer = 0 To m_Cbo.Items.Count - 1
                If DirectCast(m_Cbo.Items(i), ListItem).Value = value Then m_Cbo.SelectedIndex = i
            Next
        End Set
    End Property

    ''' <summary>The check box's text, or in the cmbBox style the list's shown text.</summary>
    Public Overrides Property Text As String
        Get
            Return If(m_DisplayStyle = DisplayStyleEnum.cmbBox, m_Cbo.Text, m_Chk.Text)
        End Get
        Set(value As String)
            m_Chk.Text = value
        End Set
    End Property

    Public Property DisplayStyle As DisplayStyleEnum
        Get
            Return m_DisplayStyle
        End Get
        Set(value As DisplayStyleEnum)
            m_DisplayStyle = value
            ApplyLayout()
        End Set
    End Property
    Public Property CheckAlign As CheckAlignEnum
        Get
            Return m_CheckAlign
        End Get
        Set(value As CheckAlignEnum)
            m_CheckAlign = value
            ApplyLayout()
        End Set
    End Property

End Class
