''' <summary>
''' Keeps a fixed pool of 64 image tiles and shows the first ImageCount of them as a square grid, or
''' shows only the selected tile at full size when MaxinumImageMode is on. Layout is rebuilt
''' whenever the count changes or the control is resized. Clicks on tiles update a selection that
''' can span several tiles, and both clicks and tile stitch-button events are raised again as this
''' control's own events.
''' </summary>
Public Class CtlImages
    Public Event ImageSelected(ByVal index As Integer)
    Public Event StitchButtonClickEvent(ByVal index As Integer)
    ''' <summary>
    ''' Holds 64 slots, indices 0 to 63, all created once in Init. Layout only changes which of them
    ''' are visible and where they sit.
    ''' </summary>
    Private m_Images(63) As CtlImage
    Private m_ImageCount As Integer
    Private m_SelectedImageIndex As Integer
    Property MaxinumImageMode As Boolean

    Property ImageCount() As Integer
        Get
            Return m_ImageCount
        End Get
        Set(ByVal value As Integer)
            m_ImageCount = value
            ' Counts other than 1 or the squares 4 to 64 match no layout case, so every tile stays
            ' hidden.
            ArrayImages()
        End Set
    End Property

    ReadOnly Property Images() As CtlImage()
        Get
            Return m_Images
        End Get
    End Property

    ReadOnly Property SelectedImages() As CtlImage()
        Get
            Dim c As New List(Of CtlImage)

            For Each ctl As CtlImage In m_Images
                If ctl.Selected = True Then
                    c.Add(ctl)
                End If
            Next

            Return c.ToArray
        End Get
    End Property

    Property SelectedImageIndex() As Integer
        Get
            Return m_SelectedImageIndex
        End Get
        Set(ByVal value As Integer)
            ' Unmarks every selected tile before marking the new one, so setting the index
            ' discards any Ctrl-click multi-selection.
            For Each ctl As CtlImage In SelectedImages
                ctl.Selected = False
            Next

            m_SelectedImageIndex = value
            SelectedImage.Selected = True
        End Set
    End Property

    ReadOnly Property SelectedImage() As CtlImage
        Get
            Return m_Images(m_SelectedImageIndex)
        End Get
    End Property

    Sub New()
        ' 此為設計工具所需的呼叫。
        InitializeComponent()

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。
        Init()
    End Sub

    Private Sub Init()
        For i As Integer = 0 To 63
            m_Images(i) = New CtlImage
            m_Images(i).Init()
            m_Images(i).SetImageIndex(i)
            Me.Controls.Add(m_Images(i))
            AddHandler m_Images(i).Click, AddressOf ctlImage_Click
            AddHandler m_Images(i).StitchButtonClickEvent, AddressOf ctlImage_StitchButtonClickEvent
        Next

        ' Setting ImageCount already runs ArrayImages. At that point MaxinumImageMode still holds
        ' its default of False.
        ImageCount = 4
        MaxinumImageMode = False

        ArrayImages()
    End Sub

    Public Sub ArrayImages()
        Dim w, h, s As Integer
        ' Removes a 3-pixel margin from the usable area.
        Dim bw As Integer = Me.Width - 3
        Dim bh As Integer = Me.Height - 3
        ' The first pass hides every tile. In maximised mode it then shows the selected tile sized
        ' to the whole area.
        For Each ctl As CtlImage In m_Images
            If MaxinumImageMode = True Then
                If ctl.ImageIndex = SelectedImageIndex Then
                    w = bw
                    h = bh
                    ctl.SetBounds(0, 0, w, h)
                    ctl.Visible = True
                Else
                    ctl.Visible = False
                End If
            Else
                ctl.Visible = False
            End If
        Next

        If MaxinumImageMode = True Then
            Exit Sub
        End If

        Select Case ImageCount
            Case 1
                w = bw
                h = bh

                m_Images(0).SetBounds(0, 0, w, h)
                m_Images(0).Visible = True
            Case 4, 9, 16, 25, 36, 49, 64
                ' With 9 images on a 303 by 303 control, bw is 300, s is 3 and w is (300-3)\3 =
                ' 99. Tile 5 (row 1, column 2) lands at x 200, y 100, which leaves 1-pixel gaps
                ' between tiles.
                s = CInt(Math.Sqrt(ImageCount))
                w = (bw - s) \ s
                h = (bh - s) \ s

                Dim i, j As Integer
                For i = 0 To s - 1
                    For j = 0 To s - 1
                        m_Images(s * i + j).SetBounds(w * j + j, h * i + i, w, h)
                        m_Images(s * i + j).Visible = True
                    Next
                Next
        End Select

        ' Moves the selection back onto a visible tile after the count shrinks. Going through the
        ' property also clears the other selected tiles.
        If SelectedImageIndex > (ImageCount - 1) Then
            SelectedImageIndex = ImageCount - 1
        End If
    End Sub

    Private Sub CtlImages_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ArrayImages()
    End Sub

    Public Sub LoadImage(ByVal imageIndex As Integer, ByVal image As System.Drawing.Image)
        m_Images(imageIndex).Image = image
    End Sub

    Public Sub LoadImage(ByVal imageIndex As Integer, ByVal filename As String)
        m_Images(imageIndex).Image = System.Drawing.Image.FromStream(IO.File.OpenRead(filename))
    End Sub

    Public Sub OpenFile(ByVal imageIndex As Integer)
        m_Images(imageIndex).OpenFile()
    End Sub

    Private Sub ctlImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CType(sender, CtlImage).Selected = True
        ' When only Control is held, the clicked tile is added to the selection but the index
        ' stays the same, so ImageSelected reports the earlier index.
        If (Control.ModifierKeys <> Keys.Control) Then
            SelectedImageIndex = CType(sender, CtlImage).ImageIndex
        End If
        RaiseEvent ImageSelected(SelectedImageIndex)
    End Sub

    Private Sub ctlImage_StitchButtonClickEvent(ByVal index As Integer)
        RaiseEvent StitchButtonClickEvent(index)
    End Sub
End Class
