''' <summary>
''' An image button. Under the mouse it shows HighLightImage (else Image at full size, where
''' NormalImageSize keeps it smaller otherwise) on HighLightBackColor; pressed, or checked with
''' IsShowClickedImage, it shows ImageForClicked. With CheckMode a click turns Checked over, and every
''' change of Checked raises CheckedEvent.
''' </summary>
Public Class CtlPicButton
    Inherits CtlBase

    ''' <summary>
    ''' Attached to the whole button by the ToolTip property.
    ''' </summary>
    Private ReadOnly m_Tip As New ToolTip
    Private m_Image, m_ImageForClicked, m_HighLightImage As Image
    Private m_Caption As String = ""
    Private m_ToolTip As String = ""
    Private m_Checked, m_IsShowCaption, m_IsShowClickedImage As Boolean
    Private m_NormalImageSize As Integer
    ''' <summary>
    ''' Empty means checked has no colour of its own, and the hover colour (or nothing) is used
    ''' instead.
    ''' </summary>
    Private m_CheckedBackColor As Color = Color.Empty
    ''' <summary>
    ''' Transparent has alpha 0, so by default OnPaint fills nothing on hover.
    ''' </summary>
    Private m_HighLightBackColor As Color = Color.Transparent
    Private m_SizeMode As PictureBoxSizeMode = PictureBoxSizeMode.Zoom
    ''' <summary>
    ''' Set only by the mouse overrides and read only by OnPaint, which each of those overrides asks
    ''' for through Invalidate.
    ''' </summary>
    Private m_Hover, m_Pressed As Boolean

    Public Event CheckedEvent(sender As Object, checked As Boolean)

    Public Property Index As Integer
    Public Property CheckMode As Boolean

    Public Sub New()
        ' UserPaint makes OnPaint draw everything, and ResizeRedraw repaints the whole button
        ' after a resize so the centring stays right.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
    End Sub

    Protected Overrides Sub OnClick(e As EventArgs)
        ' Checked is turned over before the base raises Click. Click handlers therefore see the
        ' new state, and CheckedEvent has already fired.
        If CheckMode Then Checked = Not Checked
        MyBase.OnClick(e)
    End Sub

    Protected Overrides Sub OnMouseEnter(e As EventArgs)
        m_Hover = True
        Invalidate()
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(e As EventArgs)
        m_Hover = False
        ' Pressed is cleared on leaving too, so the clicked image does not stay if the button is
        ' let go outside.
        m_Pressed = False
        Invalidate()
        MyBase.OnMouseLeave(e)
    End Sub

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        ' Only the left button counts as a press.
        m_Pressed = e.Button = MouseButtons.Left
        Invalidate()
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        m_Pressed = False
        Invalidate()
        MyBase.OnMouseUp(e)
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim area As Rectangle = ClientRectangle
        ' A checked button uses CheckedBackColor when one is set; otherwise the hover colour is
        ' used under the mouse, and Empty (no fill) at rest.
        Dim back As Color = If(m_Checked AndAlso Not m_CheckedBackColor.IsEmpty, m_CheckedBackColor, If(m_Hover, m_HighLightBackColor, Color.Empty))
        If Not back.IsEmpty AndAlso back.A > 0 Then
            Using b As New SolidBrush(back)
                e.Graphics.FillRectangle(b, area)
            End Using
        End If
        If m_IsShowCaption Then
            ' The caption takes a strip of Font.Height + 2 at the bottom; for example, a font
            ' height of 15 gives 17 pixels. The image area shrinks by that strip.
            Dim capHeight As Integer = Font.Height + 2
            TextRenderer.DrawText(e.Graphics, m_Caption, Font, New Rectangle(0, area.Bottom - capHeight, area.Width, capHeight), ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.EndEllipsis)
            area.Height -= capHeight
        End If
        Dim img As Image = m_Image
        ' AndAlso binds tighter than OrElse, so this tests pressed, or checked together with
        ' IsShowClickedImage. The clicked image wins over the highlight image, and Image is used
        ' when neither applies or is set.
        If (m_Pressed OrElse m_Checked AndAlso m_IsShowClickedImage) AndAlso m_ImageForClicked IsNot Nothing Then
            img = m_ImageForClicked
        ElseIf m_Hover AndAlso m_HighLightImage IsNot Nothing Then
            img = m_HighLightImage
        End If
        If img Is Nothing OrElse area.Width <= 0 OrElse area.Height <= 0 Then Return
        ' At rest the image keeps to NormalImageSize; under the mouse it takes the whole area.
        If m_NormalImageSize > 0 AndAlso Not m_Hover AndAlso m_NormalImageSize < Math.Min(area.Width, area.Height) Then
            ' For example, a 48×48 area with NormalImageSize 32 becomes a 32×32 square at (8, 8).
            area = New Rectangle(area.X + (area.Width - m_NormalImageSize) \ 2, area.Y + (area.Height - m_NormalImageSize) \ 2, m_NormalImageSize, m_NormalImageSize)
        End If
        Select Case m_SizeMode
            Case PictureBoxSizeMode.Normal, PictureBoxSizeMode.CenterImage
                ' The image is drawn at its own size, centred; a larger image runs past the area.
                e.Graphics.DrawImage(img, area.X + (area.Width - img.Width) \ 2, area.Y + (area.Height - img.Height) \ 2, img.Width, img.Height)
            Case PictureBoxSizeMode.Zoom
                ' For example, an 80×40 image in a 40×30 area gives f = Min(0.5, 0.75) = 0.5, so
                ' it is drawn at 40×20 with a y offset of 5.
                Dim f As Double = Math.Min(area.Width / img.Width, area.Height / img.Height)
                Dim w As Integer = CInt(img.Width * f), h As Integer = CInt(img.Height * f)
                e.Graphics.DrawImage(img, area.X + (area.Width - w) \ 2, area.Y + (area.Height - h) \ 2, w, h)
            Case Else
                ' Any other mode stretches the image to the whole area.
                e.Graphics.DrawImage(img, area)
        End Select
    End Sub

    Public Property Checked As Boolean
        Get
            Return m_Checked
        End Get
        Set(value As Boolean)
            ' Setting the same value raises no event.
            If value = m_Checked Then Return
            m_Checked = value
            Invalidate()
            RaiseEvent CheckedEvent(Me, value)
        End Set
    End Property
    Public Property Image As Image
        Get
            Return m_Image
        End Get
        Set(value As Image)
            m_Image = value
            Invalidate()
        End Set
    End Property
    Public Property ImageForClicked As Image
        Get
            Return m_ImageForClicked
        End Get
        Set(value As Image)
            m_ImageForClicked = value
            Invalidate()
        End Set
    End Property
    Public Property HighLightImage As Image
        Get
            Return m_HighLightImage
        End Get
        Set(value As Image)
            m_HighLightImage = value
            Invalidate()
        End Set
    End Property
    Public Property Caption As String
        Get
            Return m_Caption
        End Get
        Set(value As String)
            m_Caption = value
            Invalidate()
        End Set
    End Property
    Public Property ToolTip As String
        Get
            Return m_ToolTip
        End Get
        Set(value As String)
            m_ToolTip = value
            m_Tip.SetToolTip(Me, value)
        End Set
    End Property
    Public Property IsShowCaption As Boolean
        Get
            Return m_IsShowCaption
        End Get
        Set(value As Boolean)
            m_IsShowCaption = value
            Invalidate()
        End Set
    End Property
    Public Property IsShowClickedImage As Boolean
        Get
            Return m_IsShowClickedImage
        End Get
        Set(value As Boolean)
            m_IsShowClickedImage = value
            Invalidate()
        End Set
    End Property
    Public Property NormalImageSize As Integer
        Get
            Return m_NormalImageSize
        End Get
        Set(value As Integer)
            m_NormalImageSize = value
            Invalidate()
        End Set
    End Property
    Public Property CheckedBackColor As Color
        Get
            Return m_CheckedBackColor
        End Get
        Set(value As Color)
            m_CheckedBackColor = value
            Invalidate()
        End Set
    End Property
    Public Property HighLightBackColor As Color
        Get
            Return m_HighLightBackColor
        End Get
        Set(value As Color)
            m_HighLightBackColor = value
            Invalidate()
        End Set
    End Property
    Public Property SizeMode As PictureBoxSizeMode
        Get
            Return m_SizeMode
        End Get
        Set(value As PictureBoxSizeMode)
            m_SizeMode = value
            Invalidate()
        End Set
    End Property

End Class
