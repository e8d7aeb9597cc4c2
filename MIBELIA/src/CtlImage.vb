' A WinForms user control that shows one image in a picture box, loads and closes it through a
' file dialog and a context menu, and re-raises the picture box's input as the control's own
' events. It also lets the user mark a crop rectangle over the picture. Init must run first
' because it builds the overlay labels that the cropping code works with. Cropping has three
' states held in m_IsCropping and m_IsCropped: LblCrop_Click arms it, a press-drag-release draws
' the rectangle, and after that its edges and corner handles can be dragged. TmrCrop redraws
' everything on each tick from pointer positions that the mouse handlers leave in Tag properties,
' and CroppedImage maps the final rectangle back to image pixels.
Option Compare Text

Imports Emgu.CV
Imports Emgu.CV.Structure

Public Class CtlImage

#Region "Event"
    ''' <summary>
    ''' Raised by the Stitch menu item with the value set through SetImageIndex, so a host holding
    ''' several of these controls can tell which one was chosen.
    ''' </summary>
    Public Event StitchButtonClickEvent(index As Integer)
#End Region

#Region "Member"
    ''' <summary>
    ''' True while the pointer is over the picture or the button panel; TmrIsShowButton hides the
    ''' panel only when a tick finds it False.
    ''' </summary>
    Private m_IsShowButton As Boolean
    ''' <summary>
    ''' Set by LblCrop_Click and cleared only by Init; while True the crop handlers act and the
    ''' button panel stays hidden on mouse enter.
    ''' </summary>
    Private m_IsCropping As Boolean
    ''' <summary>
    ''' False while the first rectangle is being drawn and True once the mouse is released;
    ''' TmrCrop_Tick uses it to choose between drawing a new rectangle and moving an existing edge.
    ''' </summary>
    Private m_IsCropped As Boolean
    ''' <summary>
    ''' True between a left press and its release on a crop bar or handle.
    ''' </summary>
    Private m_IsDragging As Boolean
#End Region

#Region "Property"
    Public Property Image As Image
        Get
            Return PicImage.Image
        End Get
        Set(value As Image)
            PicImage.Image = value
        End Set
    End Property
    ''' <summary>
    ''' Maps the area inside the four 2-pixel bars from control pixels to image pixels, scaling X
    ''' and Y separately by image size over picture box size, so it assumes the image is stretched
    ''' to fill the box. An image must be loaded. Example: a box 400 wide showing an image 1600
    ''' wide, with LblX1.Left 98 and Width 104, gives X (98+2)/400*1600 = 400 and width
    ''' (104-4)/400*1600 = 400. CInt rounds halves to the nearest even number.
    ''' </summary>
    Public ReadOnly Property CroppedImage As Image
        Get
            Using sourceBitmap As New Bitmap(PicImage.Image)
                Using sourceImage As Image(Of Bgr, Byte) = sourceBitmap.ToImage(Of Bgr, Byte)()
                    Dim rect As New Rectangle(
                        CInt(CDbl((LblX1.Left + 2)) / PicImage.Width * sourceImage.Mat.Width),
                        CInt(CDbl((LblY1.Top + 2)) / PicImage.Height * sourceImage.Mat.Height),
                        CInt(CDbl((LblX1.Width - 4)) / PicImage.Width * sourceImage.Mat.Width),
                        CInt(CDbl((LblY1.Height - 4)) / PicImage.Height * sourceImage.Mat.Height))
                    ' A selection 4 or fewer display pixels across, or one that rounds to zero
                    ' after scaling, yields Nothing.
                    If rect.Width <= 0 OrElse rect.Height <= 0 Then Return Nothing
                    ' The Using blocks dispose the intermediate Bitmap and Emgu images; the Bitmap
                    ' returned by ToBitmap is handed to the caller.
                    Using croppedPart As Image(Of Bgr, Byte) = sourceImage.Copy(rect)
                        Return croppedPart.ToBitmap()
                    End Using
                End Using
            End Using
        End Get
    End Property
    Public Property FileName As String
    ''' <summary>
    ''' Only SetImageIndex sets it, and it is what TsmiStitch_Click reports.
    ''' </summary>
    Public ReadOnly Property ImageIndex As Integer
        Get
            Return m_ImageIndex
        End Get
    End Property
    ''' <summary>
    ''' Setting it also shows or hides the four border labels that mark the selection.
    ''' </summary>
    Public Property Selected As Boolean
        Get
            Return m_Selected
        End Get
        Set(value As Boolean)
            m_Selected = value
            SetSelectedFlag(m_Selected)
        End Set
    End Property
#Region "Screenshot"
    ''' <summary>
    ''' Crop overlay built by Init. LblX1 and LblX2 are the 2-pixel top and bottom bars and LblY1
    ''' and LblY2 the left and right bars, so LblX1.Width and LblY1.Height hold the rectangle size.
    ''' WithEvents ties these bars and the eight LblDraw handles to the drag handlers below.
    ''' </summary>
    Private WithEvents LblX1 As Label
    Private WithEvents LblX2 As Label
    Private WithEvents LblY1 As Label
    Private WithEvents LblY2 As Label
    Private WithEvents LblDrawL As Label
    Private WithEvents LblDrawR As Label
    Private WithEvents LblDrawT As Label
    Private WithEvents LblDrawB As Label
    Private WithEvents LblDrawLT As Label
    Private WithEvents LblDrawRT As Label
    Private WithEvents LblDrawLB As Label
    Private WithEvents LblDrawRB As Label
    ''' <summary>
    ''' Semi-transparent gray panels that darken the picture outside the rectangle, sized by
    ''' SetShadowLayout. LblShadowL also serves as the input surface while the first rectangle is
    ''' drawn.
    ''' </summary>
    Private LblShadowL As Label
    Private LblShadowR As Label
    Private LblShadowT As Label
    Private LblShadowB As Label
    ''' <summary>
    ''' Shows the rectangle size next to it.
    ''' </summary>
    Private LblPixel As Label
#End Region
#End Region

#Region "Member"
    Private m_ImageIndex As Integer
    Private m_Selected As Boolean
#End Region

#Region "Function"
    ''' <summary>
    ''' Must run before any cropping, hover or selection code, because it creates every overlay
    ''' label those handlers read. Calling it again adds a new set of labels to PicImage.Controls;
    ''' nothing here removes the earlier ones.
    ''' </summary>
    Public Sub Init()
        m_IsShowButton = False
        m_IsCropping = False
        m_IsCropped = False
        m_IsDragging = False

        InitLabelForDraw(LblDrawL)
        InitLabelForDraw(LblDrawR)
        InitLabelForDraw(LblDrawT)
        InitLabelForDraw(LblDrawB)
        InitLabelForDraw(LblDrawLT)
        InitLabelForDraw(LblDrawRT)
        InitLabelForDraw(LblDrawLB)
        InitLabelForDraw(LblDrawRB)

        InitLabelForScreenshot(LblX1)
        InitLabelForScreenshot(LblX2)
        InitLabelForScreenshot(LblY1)
        InitLabelForScreenshot(LblY2)

        InitLabelForShadow(LblShadowL, DockStyle.Left)
        InitLabelForShadow(LblShadowR, DockStyle.Right)
        InitLabelForShadow(LblShadowT, DockStyle.Top)
        InitLabelForShadow(LblShadowB, DockStyle.Bottom)

        InitLabelForPixel(LblPixel)
        ' The hover button panel starts hidden until the pointer enters while an image is loaded.
        PlButton.Visible = False
    End Sub
    ''' <summary>
    ''' ByRef lets the new Label land in the caller's field, and for the WithEvents fields that
    ''' assignment is what hooks up their Handles clauses. The name takes the current
    ''' PicImage.Controls count, so each overlay label gets a distinct name, which the Select Case
    ''' matches on Name rely on.
    ''' </summary>
    Private Sub InitLabelForDraw(ByRef lbl As Label)
        lbl = New Label
        lbl.Name = "LabelForDraw_" & PicImage.Controls.Count
        ' A 4x4 handle; SetDrawLayout offsets it by 1 so it sits centred on a 2-pixel bar.
        lbl.Size = New Size(4, 4)
        lbl.BackColor = Color.LightBlue
        PicImage.Controls.Add(lbl)
    End Sub
    Private Sub InitLabelForPixel(ByRef lbl As Label)
        lbl = New Label
        lbl.Name = "LabelForPixel_" & PicImage.Controls.Count
        lbl.AutoSize = True
        lbl.BackColor = Color.Black
        lbl.ForeColor = Color.White
        PicImage.Controls.Add(lbl)
        ' BringToFront lifts the size text above the overlay labels added before it.
        lbl.BringToFront()
    End Sub
    Private Sub InitLabelForScreenshot(ByRef lbl As Label)
        lbl = New Label
        ' 2-pixel bars; the +2 and -4 in CroppedImage strip exactly these widths from the
        ' selection.
        lbl.Size = New Size(2, 2)
        lbl.Name = "LabelForScreenshot_" & PicImage.Controls.Count
        lbl.BackColor = Color.LightBlue
        PicImage.Controls.Add(lbl)
    End Sub
    ''' <summary>
    ''' Each shadow starts as large as the picture box at (0,0) and copies the Anchor of LblLeft,
    ''' LblRight, LblTop or LblBottom according to side, so it follows resizing. SetShadowLayout
    ''' later trims it to its side of the rectangle.
    ''' </summary>
    Private Sub InitLabelForShadow(ByRef lbl As Label, side As DockStyle)
        lbl = New Label
        lbl.Name = "LabelForShadow_" & PicImage.Controls.Count
        lbl.Size = PicImage.Size
        lbl.Location = New Point(0, 0)
        Select Case side
            Case DockStyle.Left
                lbl.Anchor = LblLeft.Anchor
            Case DockStyle.Right
                lbl.Anchor = LblRight.Anchor
            Case DockStyle.Top
                lbl.Anchor = LblTop.Anchor
            Case DockStyle.Bottom
                lbl.Anchor = LblBottom.Anchor
        End Select
        lbl.BackColor = Color.Transparent
        lbl.BackColor = Color.FromArgb(150, Color.Gray)
        ' Stays hidden until a crop press shows it.
        lbl.Visible = False
        PicImage.Controls.Add(lbl)
    End Sub
    Public Sub SetImageIndex(index As Integer)
        m_ImageIndex = index
    End Sub
    Public Sub SetSelectedFlag(isSelected As Boolean)
        LblLeft.Visible = isSelected
        LblRight.Visible = isSelected
        LblTop.Visible = isSelected
        LblBottom.Visible = isSelected
    End Sub
    ''' <summary>
    ''' Lets the user pick an image and loads it through OpenFile(path). FileName is set before
    ''' loading, so it already holds the new path if decoding throws.
    ''' </summary>
    Public Sub OpenFile()
        Dim openFileBox As New OpenFileDialog
        Dim filter As String
        filter = "BMP|*.bmp;*.dib"
        filter &= "|JPEG|*.jpg;*.jpeg;*.jpe;*.jfif"
        filter &= "|GIF|*.gif"
        filter &= "|TIFF|*.tif;*tiff"
        filter &= "|PNG|*.png"
        filter &= "|ICO|*.ico"
        filter &= "|HEIC|*.heic;*hif"
        filter &= "|WEBP|*.webp"
        filter &= "|All Image Files|*.jpg;*.jpeg;*.jpe;*.jfif;*.bmp;*.dib;*.gif;*.tif;*tiff;*.png;*.ico;*.heic;*hif;*.webp"
        filter &= "|All Files|*.*"
        openFileBox.Title = TsmiOpen.Text
        openFileBox.Filter = filter
        ' FilterIndex is 1-based, so 9 preselects the All Image Files entry.
        openFileBox.FilterIndex = 9
        openFileBox.RestoreDirectory = True
        If openFileBox.ShowDialog(Me) = DialogResult.OK Then
            FileName = openFileBox.FileName
            OpenFile(openFileBox.FileName)
        Else
            'Nothing
        End If
    End Sub
    Public Sub OpenFile(imagePath As String)
        ' Image.FromStream throws if the file cannot be decoded, and nothing here catches it. The
        ' file stays open while the image is alive.
        Image = Image.FromStream(IO.File.OpenRead(imagePath))
    End Sub
#End Region

#Region "Control Event"
    ''' <summary>
    ''' Uses the same dialog as OpenFile(), but guards the load: on failure the old image and
    ''' FileName stay as they were and the error message is shown.
    ''' </summary>
    Private Sub TsmiOpen_Click(sender As Object, e As EventArgs) Handles TsmiOpen.Click
        Dim openFileBox As New OpenFileDialog
        Dim filter As String
        filter = "BMP|*.bmp;*.dib"
        filter &= "|JPEG|*.jpg;*.jpeg;*.jpe;*.jfif"
        filter &= "|GIF|*.gif"
        filter &= "|TIFF|*.tif;*tiff"
        filter &= "|PNG|*.png"
        filter &= "|ICO|*.ico"
        filter &= "|HEIC|*.heic;*hif"
        filter &= "|WEBP|*.webp"
        filter &= "|All Image Files|*.jpg;*.jpeg;*.jpe;*.jfif;*.bmp;*.dib;*.gif;*.tif;*tiff;*.png;*.ico;*.heic;*hif;*.webp"
        filter &= "|All Files|*.*"
        openFileBox.Title = TsmiOpen.Text
        openFileBox.Filter = filter
        openFileBox.FilterIndex = 9
        openFileBox.RestoreDirectory = True
        If openFileBox.ShowDialog(Me) = DialogResult.OK Then
            Try
                ' The old image is disposed only after the new one is assigned, so the picture box
                ' never holds a disposed image.
                Dim previousImage As Image = PicImage.Image
                Image = Image.FromFile(openFileBox.FileName)
                FileName = openFileBox.FileName
                If previousImage IsNot Nothing Then previousImage.Dispose()
            Catch ex As Exception When TypeOf ex Is OutOfMemoryException OrElse TypeOf ex Is System.IO.IOException OrElse TypeOf ex Is ArgumentException
                MessageBox.Show(Me, ex.Message, TsmiOpen.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Else
            'Nothing
        End If
    End Sub
    ''' <summary>
    ''' Picture box input is re-raised as this control's own events, so a host that handles them on
    ''' the control also sees input landing on the picture.
    ''' </summary>
    Private Sub PicImage_Click(sender As Object, e As EventArgs) Handles PicImage.Click
        Me.OnClick(e)
    End Sub
    Private Sub PicImage_KeyDown(sender As Object, e As KeyEventArgs) Handles PicImage.KeyDown
        Me.OnKeyDown(e)
    End Sub
    Private Sub PicImage_MouseClick(sender As Object, e As MouseEventArgs) Handles PicImage.MouseClick
        Me.OnMouseClick(e)
    End Sub
    Private Sub PicImage_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles PicImage.MouseDoubleClick
        Me.OnMouseDoubleClick(e)
    End Sub
    ''' <summary>
    ''' Runs for presses on PicImage and, after LblCrop_Click, on LblShadowL laid over it. Both sit
    ''' at (0,0), so e.Location is in picture box coordinates either way. Only the first left press
    ''' of a crop starts the rectangle: it stores the anchor in PicImage.Tag, shows the shadows and
    ''' starts TmrCrop.
    ''' </summary>
    Private Sub PicImage_MouseDown(sender As Object, e As MouseEventArgs) Handles PicImage.MouseDown
        OnMouseDown(e)
        If m_IsCropping AndAlso m_IsCropped = False AndAlso e.Button = MouseButtons.Left AndAlso PicImage.Image IsNot Nothing Then
            ' Detaching the overlay's MouseDown stops a later press on it from re-anchoring the
            ' rectangle.
            RemoveHandler LblShadowL.MouseDown, AddressOf PicImage_MouseDown
            PicImage.Tag = e.Location
            LblShadowL.Visible = True
            LblShadowR.Visible = True
            LblShadowT.Visible = True
            LblShadowB.Visible = True
            TmrCrop.Start()
        End If
    End Sub
    ''' <summary>
    ''' Ends drawing of the rectangle. Setting m_IsCropped switches TmrCrop_Tick to edge dragging,
    ''' and the overlay's remaining forwarded handlers are detached.
    ''' </summary>
    Private Sub PicImage_MouseUp(sender As Object, e As MouseEventArgs) Handles PicImage.MouseUp
        Me.OnMouseUp(e)
        If e.Button = MouseButtons.Left AndAlso m_IsCropping Then
            'Get original location
            Dim p1 As Point = PicImage.Tag
            'Get new location
            Dim p2 As Point = e.Location
            Dim image2crop As Image(Of Bgr, Byte) = New Bitmap(PicImage.Image).ToImage(Of Bgr, Byte)()
            m_IsCropped = True
            'Set value
            If p2.X < 0 Then : p2.X = 0 : End If
            If p2.Y < 0 Then : p2.Y = 0 : End If
            If p2.X > PicImage.Width Then : p2.X = PicImage.Width : End If
            If p2.Y > PicImage.Height Then : p2.Y = PicImage.Height : End If
            'Get crop area coordinate
            Dim rect As Rectangle = New Rectangle(
                 CInt(Math.Min(CDbl(p1.X) / PicImage.Width * image2crop.Mat.Width, CDbl(p2.X) / PicImage.Width * image2crop.Mat.Width)),
                 CInt(Math.Min(CDbl(p1.Y) / PicImage.Height * image2crop.Mat.Height, CDbl(p2.Y) / PicImage.Height * image2crop.Mat.Height)),
                 CInt(Math.Abs(CDbl(p1.X) / PicImage.Width * image2crop.Mat.Width - CDbl(p2.X) / PicImage.Width * image2crop.Mat.Width)),
                 CInt(Math.Abs(CDbl(p1.Y) / PicImage.Height * image2crop.Mat.Height - CDbl(p2.Y) / PicImage.Height * image2crop.Mat.Height)))
            ' Min and Abs make the drag direction irrelevant. In a 400x300 box showing an 800x600
            ' image, anchor (300,200) and release (100,50) give X 200, Y 100, width 400 and height
            ' 300.
            If rect.Width > 0 AndAlso rect.Height > 0 Then
                Dim image_cropped As Image(Of Bgr, Byte) = image2crop.Copy(rect)
            End If
            ' LblCrop_Click attached these two handlers; the MouseDown one was already removed on
            ' the press.
            RemoveHandler LblShadowL.MouseMove, AddressOf PicImage_MouseMove
            RemoveHandler LblShadowL.MouseUp, AddressOf PicImage_MouseUp
            TmrCrop.Stop()
        End If
    End Sub
    ''' <summary>
    ''' While drawing, the latest pointer position is left in TmrCrop.Tag; the tick moves the bars,
    ''' not this handler, so redraws happen at the timer's pace.
    ''' </summary>
    Private Sub PicImage_MouseMove(sender As Object, e As MouseEventArgs) Handles PicImage.MouseMove
        Me.OnMouseMove(e)
        If e.Button = MouseButtons.Left AndAlso m_IsCropping AndAlso Not m_IsCropped Then
            TmrCrop.Tag = e.Location
        End If
    End Sub
    ''' <summary>
    ''' Shared state: PicImage.Tag holds the drawing anchor, TmrCrop.Tag the latest pointer
    ''' position, LblX1.Tag the press point on a dragged bar or handle, and LblX2.Tag the Label that
    ''' was pressed. The first branch rebuilds the rectangle from the anchor and the pointer; the
    ''' second moves the pressed edge or corner.
    ''' </summary>
    Private Sub TmrCrop_Tick(sender As Object, e As EventArgs) Handles TmrCrop.Tick
        If m_IsCropping AndAlso m_IsCropped = False Then
            Dim p1 As Point = CType(PicImage.Tag, Point)
            Dim p2 As Point = CType(TmrCrop.Tag, Point)
            Dim p2X As Integer = p2.X
            Dim p2Y As Integer = p2.Y
            If p2X < 0 Then : p2X = 0 : End If
            If p2Y < 0 Then : p2Y = 0 : End If
            If p2X > PicImage.Width Then : p2X = PicImage.Width : End If
            If p2Y > PicImage.Height Then : p2Y = PicImage.Height : End If
            ' With LblX1.Height 2 from Init, anchor (50,40) and pointer (10,100) give a box from x
            ' 10 to 49 and y 40 to 99. That is width 40 and height 60, with the bottom bar at top
            ' 98 and the right bar at left 48, so all four bars lie inside the box.
            LblX1.Width = Math.Abs(p1.X - p2X)
            LblX2.Width = LblX1.Width
            LblY1.Height = Math.Abs(p1.Y - p2Y)
            LblY2.Height = LblY1.Height
            LblX1.Left = Math.Min(p1.X, p2X)
            LblX2.Left = LblX1.Left
            LblX1.Top = Math.Min(p1.Y, p2Y)
            LblX2.Top = LblX1.Top + LblY1.Height - LblX1.Height
            LblY1.Left = Math.Min(p1.X, p2X)
            LblY2.Left = LblY1.Left + LblX1.Width - LblX1.Height
            LblY1.Top = Math.Min(p1.Y, p2Y)
            LblY2.Top = LblY1.Top
        ElseIf m_IsCropping AndAlso m_IsCropped Then
            If m_IsDragging Then
                ' Mouse coordinates are relative to the pressed label, and that label moves with
                ' the drag. The press point therefore stays under the cursor, and current minus
                ' press is the movement since the label last moved.
                Dim p1 As Point = CType(LblX1.Tag, Point)
                Dim p2 As Point = CType(TmrCrop.Tag, Point)
                Dim dX As Integer = p2.X - p1.X
                Dim dY As Integer = p2.Y - p1.Y
                ' Resetting the pointer to the press point makes the next tick's delta zero unless
                ' a new move arrives, so one move is not applied twice.
                TmrCrop.Tag = p1
                ' The first Select Case moves the pressed edge or corner, clamping each delta so
                ' the edge stays inside the picture box and short of the opposite edge.
                Select Case (TryCast((LblX2.Tag), Label)).Name
                    Case LblX1.Name, LblDrawT.Name
                        ' Example: a top bar at 10 with dY -15 clamps to -10, leaving the bar at
                        ' 0.
                        If LblX1.Top + dY < 0 Then
                            dY = LblX1.Top * -1
                        ElseIf LblX1.Top + dY + LblX1.Height > LblX2.Top Then
                            dY = LblX2.Top - LblX1.Top - LblX1.Height
                        End If
                        LblY1.Height += dY
                        LblY2.Height = LblY1.Height
                        LblX1.Top += dY
                    Case LblX2.Name, LblDrawB.Name
                        If LblX2.Top + dY < LblX1.Top + LblX1.Height Then
                            dY = LblX1.Top - LblX2.Top
                        ElseIf LblX2.Top + dY + LblX2.Height > PicImage.Height Then
                            dY = PicImage.Height - LblX2.Top - LblX2.Height
                        End If
                        LblY1.Height += dY
                        LblY2.Height = LblY1.Height
                        LblX2.Top += dY
                    Case LblY1.Name, LblDrawL.Name
                        If LblY1.Left + dX < 0 Then
                            dX = LblY1.Left * -1
                        ElseIf LblY1.Left + dX + LblY1.Width > LblY2.Left Then
                            dX = LblY2.Left - LblY1.Left - LblY1.Width
                        End If
                        LblX1.Width += dX
                        LblX2.Width = LblX1.Width
                        LblY1.Left += dX
                    Case LblY2.Name, LblDrawR.Name
                        If LblY2.Left + dX < LblY1.Left + LblY1.Width Then
                            dX = LblY1.Left - LblY2.Left
                        ElseIf LblY2.Left + dX + LblY2.Width > PicImage.Width Then
                            dX = PicImage.Width - LblY2.Left - LblY2.Width
                        End If
                        LblX1.Width += dX
                        LblX2.Width = LblX1.Width
                        LblY2.Left += dX
                    ' Corner drags apply both deltas and then realign the other bars themselves,
                    ' because the second Select Case leaves the corner cases empty.
                    Case LblDrawLT.Name
                        If LblX1.Top + dY < 0 Then
                            dY = LblX1.Top * -1
                        ElseIf LblX1.Top + dY + LblX1.Height > LblX2.Top Then
                            dY = LblX2.Top - LblX1.Top - LblX1.Height
                        End If
                        LblY1.Height -= dY
                        LblY2.Height = LblY1.Height
                        LblX1.Top += dY

                        If LblY1.Left + dX < 0 Then
                            dX = LblY1.Left * -1
                        ElseIf LblY1.Left + dX + LblY1.Width > LblY2.Left Then
                            dX = LblY2.Left - LblY1.Left - LblY1.Width
                        End If
                        LblX1.Width -= dX
                        LblX2.Width = LblX1.Width
                        LblY1.Left += dX

                        LblX1.Left = LblY1.Left
                        LblY1.Top = LblX1.Top
                        LblX2.Left = LblX1.Left
                        LblY2.Top = LblY1.Top
                        Cursor.Current = Cursors.SizeNWSE
                    Case LblDrawRB.Name
                        If LblX2.Top + dY < LblX1.Top + LblX1.Height Then
                            dY = LblX1.Top - LblX2.Top
                        ElseIf LblX2.Top + dY + LblX2.Height > PicImage.Height Then
                            dY = PicImage.Height - LblX2.Top - LblX2.Height
                        End If
                        LblY2.Height += dY
                        LblY1.Height = LblY2.Height
                        LblX2.Top += dY

                        If LblY2.Left + dX < LblY1.Left + LblY1.Width Then
                            dX = LblY1.Left - LblY2.Left
                        ElseIf LblY2.Left + dX + LblY2.Width > PicImage.Width Then
                            dX = PicImage.Width - LblY2.Left - LblY2.Width
                        End If
                        LblX2.Width += dX
                        LblX1.Width = LblX2.Width
                        LblY2.Left += dX
                        Cursor.Current = Cursors.SizeNWSE
                    Case LblDrawLB.Name
                        If LblY1.Left + dX < 0 Then
                            dX = LblY1.Left * -1
                        ElseIf LblY1.Left + dX + LblY1.Width > LblY2.Left Then
                            dX = LblY2.Left - LblY1.Left - LblY1.Width
                        End If
                        LblY1.Left += dX

                        If LblX2.Top + dY < LblX1.Top + LblX1.Height Then
                            dY = LblX1.Top - LblX2.Top
                        ElseIf LblX2.Top + dY + LblX2.Height > PicImage.Height Then
                            dY = PicImage.Height - LblX2.Top - LblX2.Height
                        End If
                        LblX2.Top += dY

                        LblX1.Left = LblY1.Left
                        LblX2.Left = LblX1.Left

                        LblX1.Width -= dX
                        LblX2.Width = LblX1.Width

                        LblY1.Height += dY
                        LblY2.Height = LblY1.Height
                        Cursor.Current = Cursors.SizeNESW
                    Case LblDrawRT.Name
                        If LblY2.Left + dX < LblY1.Left + LblY1.Width Then
                            dX = LblY1.Left - LblY2.Left
                        ElseIf LblY2.Left + dX + LblY2.Width > PicImage.Width Then
                            dX = PicImage.Width - LblY2.Left - LblY2.Width
                        End If
                        LblY2.Left += dX

                        If LblX1.Top + dY < 0 Then
                            dY = LblX1.Top * -1
                        ElseIf LblX1.Top + dY + LblX1.Height > LblX2.Top Then
                            dY = LblX2.Top - LblX1.Top - LblX1.Height
                        End If
                        LblX1.Top += dY

                        LblY1.Top = LblX1.Top
                        LblY2.Top = LblY1.Top

                        LblX1.Width += dX
                        LblX2.Width = LblX1.Width

                        LblY1.Height -= dY
                        LblY2.Height = LblY1.Height
                        Cursor.Current = Cursors.SizeNESW
                    Case Else
                        'do nothing
                End Select
                ' For edge drags, this second pass re-derives the side bars from the top and
                ' bottom bars, or the top and bottom bars from the side bars. Any height or width
                ' the first Select Case gave them is replaced here.
                Select Case (TryCast((LblX2.Tag), Label)).Name
                    Case LblX1.Name, LblX2.Name, LblDrawT.Name, LblDrawB.Name
                        LblY1.Top = LblX1.Top
                        LblY1.Height = LblX2.Top - LblX1.Top
                        LblY2.Top = LblY1.Top
                        LblY2.Height = LblY1.Height
                        Cursor.Current = Cursors.SizeNS
                    Case LblY1.Name, LblY2.Name, LblDrawL.Name, LblDrawR.Name
                        LblX1.Left = LblY1.Left
                        LblX1.Width = LblY2.Left - LblY1.Left
                        LblX2.Left = LblX1.Left
                        LblX2.Width = LblX1.Width
                        Cursor.Current = Cursors.SizeWE
                    Case LblDrawLT.Name
                    Case LblDrawRB.Name
                    Case LblDrawLB.Name
                    Case LblDrawRT.Name
                    Case Else
                        'do nothing
                End Select
            End If
        End If
        ' Runs on every tick in both states, so handles, shadows and the size text keep following
        ' the bars.
        SetDrawLayout()
        SetShadowLayout()
    End Sub
    Private Sub SetDrawLayout()
        ' Side handles sit at the vertical middle of the side bars, and top and bottom handles at
        ' the horizontal middle. Corners take the x of a side handle and the y of a top or bottom
        ' one. Integer division means a height of 61 puts the side handles 30 below the top.
        LblDrawL.Location = New Point(LblY1.Left - 1, LblY1.Top + LblY2.Height \ 2)
        LblDrawR.Location = New Point(LblY2.Left - 1, LblDrawL.Top)
        LblDrawT.Location = New Point(LblX1.Left + LblX1.Width \ 2, LblX1.Top - 1)
        LblDrawB.Location = New Point(LblDrawT.Left, LblX2.Top - 1)
        LblDrawLT.Location = New Point(LblDrawL.Left, LblDrawT.Top)
        LblDrawRT.Location = New Point(LblDrawR.Left, LblDrawT.Top)
        LblDrawLB.Location = New Point(LblDrawL.Left, LblDrawB.Top)
        LblDrawRB.Location = New Point(LblDrawR.Left, LblDrawLB.Top)
    End Sub
    Private Sub SetShadowLayout()
        ' Left and right shadows cover the width outside the rectangle at full height; top and
        ' bottom shadows cover the space above and below it at full width.
        LblShadowL.Width = LblX1.Left
        LblShadowR.Width = PicImage.Width - (LblX1.Left + LblX1.Width)
        LblShadowR.Left = LblX1.Left + LblX1.Width
        LblShadowT.Height = LblX1.Top
        LblShadowB.Height = PicImage.Height - (LblY1.Top + LblY1.Height)
        LblShadowB.Top = LblY1.Top + LblY1.Height
        ' The size text goes above the rectangle when there is room, otherwise just below the top
        ' bar.
        If LblX1.Top > LblPixel.Height Then
            LblPixel.Location = New Point(LblX1.Left, LblX1.Top - LblPixel.Height - 1)
        Else
            LblPixel.Location = New Point(LblX1.Left, LblX1.Top + LblX1.Height + 1)
        End If
        ' Sizes are in picture box pixels, not image pixels.
        LblPixel.Text = LblX1.Width & " × " & LblY2.Height
    End Sub
    ''' <summary>
    ''' Arms cropping: the left shadow is stretched over the whole picture and given the three mouse
    ''' handlers, so the first press-drag-release reaches PicImage's handlers.
    ''' </summary>
    Private Sub LblCrop_Click(sender As Object, e As EventArgs) Handles LblCrop.Click
        m_IsCropping = True
        m_IsCropped = False
        LblShadowL.Size = PicImage.Size
        LblShadowL.Visible = True
        AddHandler LblShadowL.MouseDown, AddressOf PicImage_MouseDown
        AddHandler LblShadowL.MouseMove, AddressOf PicImage_MouseMove
        AddHandler LblShadowL.MouseUp, AddressOf PicImage_MouseUp
        PlButton.Visible = False
    End Sub
    ''' <summary>
    ''' Keeps keyboard focus on PicImage, whose KeyDown is forwarded to this control.
    ''' </summary>
    Private Sub CtlImage_GotFocus(sender As Object, e As EventArgs) Handles MyBase.GotFocus
        PicImage.Focus()
    End Sub
    Private Sub TsmiStitch_Click(sender As Object, e As EventArgs) Handles TsmiStitch.Click
        RaiseEvent StitchButtonClickEvent(ImageIndex)
    End Sub
    ''' <summary>
    ''' The image is detached before it is disposed, so the picture box never paints a disposed
    ''' image.
    ''' </summary>
    Private Sub TsmiClose_Click(sender As Object, e As EventArgs) Handles TsmiClose.Click
        Dim previousImage As Image = PicImage.Image
        PicImage.Image = Nothing
        If previousImage IsNot Nothing Then previousImage.Dispose()
    End Sub
    ''' <summary>
    ''' Also wired to the button panel and the crop label. Crossing from the picture onto them
    ''' raises Leave and then Enter, so the flag is True again before TmrIsShowButton can hide the
    ''' panel.
    ''' </summary>
    Private Sub PicImage_MouseEnter(sender As Object, e As EventArgs) Handles PicImage.MouseEnter, PlButton.MouseEnter, PlCrop.MouseEnter, LblCrop.MouseEnter
        m_IsShowButton = True
        If PlButton.Visible = False Then
            ' With no image, or while cropping, the panel is kept hidden.
            If PicImage.Image IsNot Nothing AndAlso m_IsCropping = False Then
                PlButton.Visible = True
            Else
                m_IsShowButton = False
                PlButton.Visible = False
            End If
        End If
    End Sub
    Private Sub PicImage_MouseLeave(sender As Object, e As EventArgs) Handles PicImage.MouseLeave, PlButton.MouseLeave, PlCrop.MouseLeave, LblCrop.MouseLeave
        m_IsShowButton = False
        ' Hiding is left to the timer so the panel survives the short gap between leaving one
        ' wired control and entering the next.
        TmrIsShowButton.Enabled = True
    End Sub
    Private Sub TmrIsShowButton_Tick(sender As Object, e As EventArgs) Handles TmrIsShowButton.Tick
        If m_IsShowButton = False Then
            TmrIsShowButton.Enabled = False
            PlButton.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' A left press on any bar or handle starts a drag. The press point goes to LblX1.Tag and
    ''' TmrCrop.Tag, the pressed label to LblX2.Tag, and TmrCrop starts.
    ''' </summary>
    Private Sub LblX1_MouseDown(sender As Object, e As MouseEventArgs) Handles LblX1.MouseDown, LblY1.MouseDown, LblX2.MouseDown, LblY2.MouseDown _
                                                                              , LblDrawL.MouseDown, LblDrawT.MouseDown, LblDrawR.MouseDown, LblDrawB.MouseDown _
                                                                              , LblDrawLT.MouseDown, LblDrawRT.MouseDown, LblDrawLB.MouseDown, LblDrawRB.MouseDown
        If e.Button = MouseButtons.Left Then
            m_IsDragging = True
            LblX1.Tag = e.Location
            TmrCrop.Tag = e.Location
            LblX2.Tag = sender
            TmrCrop.Start()
        End If
    End Sub

    ''' <summary>
    ''' TmrCrop.Tag is cleared after the timer stops; the next press sets it again.
    ''' </summary>
    Private Sub LblX1_MouseUp(sender As Object, e As MouseEventArgs) Handles LblX1.MouseUp, LblY1.MouseUp, LblX2.MouseUp, LblY2.MouseUp _
                                                                            , LblDrawL.MouseUp, LblDrawT.MouseUp, LblDrawR.MouseUp, LblDrawB.MouseUp _
                                                                            , LblDrawLT.MouseUp, LblDrawRT.MouseUp, LblDrawLB.MouseUp, LblDrawRB.MouseUp
        If e.Button = MouseButtons.Left Then
            m_IsDragging = False
            TmrCrop.Stop()
            TmrCrop.Tag = Nothing
        End If
    End Sub

    Private Sub LblX1_MouseMove(sender As Object, e As MouseEventArgs) Handles LblX1.MouseMove, LblY1.MouseMove, LblX2.MouseMove, LblY2.MouseMove _
                                                                            , LblDrawL.MouseMove, LblDrawT.MouseMove, LblDrawR.MouseMove, LblDrawB.MouseMove _
                                                                            , LblDrawLT.MouseMove, LblDrawRT.MouseMove, LblDrawLB.MouseMove, LblDrawRB.MouseMove
        If e.Button = MouseButtons.Left AndAlso m_IsCropping AndAlso m_IsCropped AndAlso m_IsDragging Then TmrCrop.Tag = e.Location
    End Sub
    ''' <summary>
    ''' Once a rectangle exists, sets the resize cursor that matches the bar or handle under the
    ''' pointer.
    ''' </summary>
    Private Sub LblX1_MouseEnter(sender As Object, e As EventArgs) Handles LblX1.MouseEnter, LblY1.MouseEnter, LblX2.MouseEnter, LblY2.MouseEnter _
                                                                         , LblDrawL.MouseEnter, LblDrawT.MouseEnter, LblDrawR.MouseEnter, LblDrawB.MouseEnter _
                                                                         , LblDrawLT.MouseEnter, LblDrawRT.MouseEnter, LblDrawLB.MouseEnter, LblDrawRB.MouseEnter _
                                                                         , LblX1.MouseHover, LblY1.MouseHover, LblX2.MouseHover, LblY2.MouseHover _
                                                                         , LblDrawL.MouseHover, LblDrawT.MouseHover, LblDrawR.MouseHover, LblDrawB.MouseHover _
                                                                         , LblDrawLT.MouseHover, LblDrawRT.MouseHover, LblDrawLB.MouseHover, LblDrawRB.MouseHover
        If m_IsCropping AndAlso m_IsCropped Then
            Select Case (TryCast(sender, Label)).Name
                Case LblX1.Name, LblX2.Name, LblDrawT.Name, LblDrawB.Name
                    Cursor.Current = Cursors.SizeNS
                Case LblY1.Name, LblY2.Name, LblDrawL.Name, LblDrawR.Name
                    Cursor.Current = Cursors.SizeWE
                Case LblDrawLT.Name, LblDrawRB.Name
                    Cursor.Current = Cursors.SizeNWSE
                Case LblDrawRT.Name, LblDrawLB.Name
                    Cursor.Current = Cursors.SizeNESW
                Case Else
                    'do nothing
            End Select
        End If
    End Sub
#End Region

End Class
