''' <summary>A tab control that draws its own tabs (DrawMode OwnerDrawFixed): the selected tab highlighted.</summary>
Public Class ClsTabControlEx
    Inherits TabControl

    Protected Overrides Sub OnDrawItem(e As DrawItemEventArgs)
        ' Only the selected tab takes the highlight colours; all others use the plain control
        ' colours.
        Dim selected As Boolean = e.Index = SelectedIndex
        Dim r As Rectangle = GetTabRect(e.Index)
        Using b As New SolidBrush(If(selected, SystemColors.Highlight, SystemColors.Control))
            e.Graphics.FillRectangle(b, r)
        End Using
        TextRenderer.DrawText(e.Graphics, TabPages(e.Index).Text, Font, r, If(selected, SystemColors.HighlightText, SystemColors.ControlText),
                              TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
        ' The base call raises DrawItem after this painting, so a caller's handler draws over the
        ' tab.
        MyBase.OnDrawItem(e)
    End Sub

End Class
