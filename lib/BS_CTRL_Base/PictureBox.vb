''' <summary>
''' A picture box that shows its image fitted to the box (FlagPerformBestFit) or at full size with
''' scroll bars, its Text when it has no image, and a Title strip under the picture. Values carries
''' what the picture stands for. Its context menu offers Best Fit (FlagDisplayBestFit) and a
''' properties item (mobjMenuItem5, FlagDisplayProperties) that raises ImageDisplayProperties; a
''' click raises ImageClick.
''' </summary>
Public Class PictureBox
    Inherits System.Windows.Forms.PictureBox

    Public Values As New ArrayList
    Public ValueOriginal As Object
    Public FlagReadOnly As Boolean
    Public FlagAllowDragDrop As Boolean
    ''' <summary>
    ''' When not empty, the whole box is cleared to this colour while the mouse is over it;
    ''' Color.Empty leaves the background as it is.
    ''' </summary>
    Public ColorFocus As Color = Color.Empty
    Public ColorTitleDefault As Color = Color.GhostWhite
    Public ColorTitleFocus As Color = Color.Blue
    ''' <summary>
    ''' A title font left as Nothing falls back to the control's Font when the title is painted.
    ''' </summary>
    Public FontTitleDefault As Font
    Public FontTitleFocus As Font

    Public WithEvents mobjMenuItem1 As New System.Windows.Forms.MenuItem("Best Fit")
    Public WithEvents mobjMenuItem5 As New System.Windows.Forms.MenuItem("Properties")
    Private WithEvents mobjScrollH As New System.Windows.Forms.HScrollBar
    Private WithEvents mobjScrollV As New System.Windows.Forms.VScrollBar
    Private mstrTitle As String
    Private mbolPerformBestFit As Boolean
    Private mbolFocus As Boolean
    ''' <summary>
    ''' Cached 32-bit copy of mobjPaintedSource, made by PaintedImage and rebuilt only when Image
    ''' becomes another object.
    ''' </summary>
    Private mobjPainted As Image
    Private mobjPaintedSource As Image

    Public Event ImageClick(ByVal vobjSender As Object)
    Public Event ImageDisplayProperties(ByVal vobjSender As Object)

    Public Sub New()
        ' Both menu items start hidden; FlagDisplayBestFit and FlagDisplayProperties show them.
        ContextMenu = New System.Windows.Forms.ContextMenu(New System.Windows.Forms.MenuItem() {mobjMenuItem1, mobjMenuItem5})
        mobjMenuItem1.Visible = False
        mobjMenuItem5.Visible = False
        mobjScrollH.Dock = System.Windows.Forms.DockStyle.Bottom
        mobjScrollV.Dock = System.Windows.Forms.DockStyle.Right
        mobjScrollH.Visible = False
        mobjScrollV.Visible = False
        ' The scroll bars are docked child controls, hidden until Update_ScrollBars finds that a
        ' full-size image does not fit.
        Controls.Add(mobjScrollH)
        Controls.Add(mobjScrollV)
    End Sub

    Public Sub New(ByVal vobjContainer As IContainer)
        ' Me.New runs first so the menu and scroll bars exist before the container takes the
        ' control.
        Me.New()
        vobjContainer.Add(Me)
    End Sub

    Public Property Title() As String
        Get
            Return mstrTitle
        End Get
        Set(ByVal vstrValue As String)
            mstrTitle = vstrValue
            Invalidate()
        End Set
    End Property

    Public Property FlagPerformBestFit() As Boolean
        Get
            Return mbolPerformBestFit
        End Get
        Set(ByVal vbolValue As Boolean)
            mbolPerformBestFit = vbolValue
            mobjMenuItem1.Checked = vbolValue
            ' Best fit needs no scroll bars and full size may need them, so they are worked out
            ' again; the check mark keeps the menu in step with the flag.
            Update_ScrollBars()
        End Set
    End Property

    Public Property FlagDisplayBestFit() As Boolean
        Get
            Return mobjMenuItem1.Visible
        End Get
        Set(ByVal vbolValue As Boolean)
            mobjMenuItem1.Visible = vbolValue
        End Set
    End Property

    Public Property FlagDisplayProperties() As Boolean
        Get
            Return mobjMenuItem5.Visible
        End Get
        Set(ByVal vbolValue As Boolean)
            mobjMenuItem5.Visible = vbolValue
        End Set
    End Property

    ''' <summary>Shows the scroll bars when the image is shown at full size and does not fit.</summary>
    Public Sub Update_ScrollBars()
        ' With no image, or in best fit, both bars stay hidden.
        Dim lbolScroll As Boolean = Image IsNot Nothing AndAlso Not mbolPerformBestFit
        ' Each bar is judged against the whole client size, not the size left after the other bar.
        mobjScrollH.Visible = lbolScroll AndAlso Image.Width > ClientSize.Width
        mobjScrollV.Visible = lbolScroll AndAlso Image.Height > ClientSize.Height
        If mobjScrollH.Visible Then
            mobjScrollH.Maximum = Image.Width
            If mobjScrollV.Visible Then
                ' LargeChange is the part of the image in view, so a visible vertical bar takes
                ' its width off. Example: client 400 wide, bar 17, image 1000 wide gives Maximum
                ' 1000 and LargeChange 383. Math.Max keeps it at least 1 when the box is narrower
                ' than the bar.
                mobjScrollH.LargeChange = Math.Max(ClientSize.Width - mobjScrollV.Width, 1)
            Else
                mobjScrollH.LargeChange = Math.Max(ClientSize.Width, 1)
            End If
        End If
        If mobjScrollV.Visible Then
            mobjScrollV.Maximum = Image.Height
            If mobjScrollH.Visible Then
                mobjScrollV.LargeChange = Math.Max(ClientSize.Height - mobjScrollH.Height, 1)
            Else
                mobjScrollV.LargeChange = Math.Max(ClientSize.Height, 1)
            End If
        End If
        ' Every recalculation, including each resize, scrolls back to the top-left corner.
        mobjScrollH.Value = 0
        mobjScrollV.Value = 0
        Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim lobjArea As Rectangle = ClientRectangle
        ' MyBase.OnPaint is not called, so the base class never draws the image; everything shown
        ' is painted here.
        If mbolFocus AndAlso Not ColorFocus.IsEmpty Then e.Graphics.Clear(ColorFocus)
        If Image Is Nothing Then
            System.Windows.Forms.TextRenderer.DrawText(e.Graphics, Text, Font, lobjArea, ForeColor, System.Windows.Forms.TextFormatFlags.HorizontalCenter Or System.Windows.Forms.TextFormatFlags.VerticalCenter Or System.Windows.Forms.TextFormatFlags.WordBreak)
        ElseIf mbolPerformBestFit Then
            ' The smaller ratio keeps the whole image in view, and it may enlarge small images.
            ' Example: area 400x300 and image 800x400 give min(0.5, 0.75) = 0.5, so 400x200 is
            ' drawn at (0, 50). A 200x100 image gives min(2, 3) = 2, so 400x200.
            Dim ldblScale As Double = Math.Min(lobjArea.Width / Image.Width, lobjArea.Height / Image.Height)
            Dim lintWidth As Integer = CInt(Image.Width * ldblScale)
            Dim lintHeight As Integer = CInt(Image.Height * ldblScale)
            e.Graphics.DrawImage(PaintedImage(), (lobjArea.Width - lintWidth) \ 2, (lobjArea.Height - lintHeight) \ 2, lintWidth, lintHeight)
        Else
            ' The scroll values shift the full-size image left and up by the amount scrolled.
            e.Graphics.DrawImage(PaintedImage(), -mobjScrollH.Value, -mobjScrollV.Value, Image.Width, Image.Height)
        End If
        If Not String.IsNullOrEmpty(mstrTitle) Then
            Dim lobjFont As Font = FontTitleDefault
            Dim lobjColor As Color = ColorTitleDefault
            If mbolFocus Then
                lobjFont = FontTitleFocus
                lobjColor = ColorTitleFocus
            End If
            ' The strip is two pixels taller than the font and sits on the bottom edge, under a
            ' half-transparent black fill (alpha 160).
            If lobjFont Is Nothing Then lobjFont = Font
            Dim lobjStrip As New Rectangle(0, lobjArea.Height - lobjFont.Height - 2, lobjArea.Width, lobjFont.Height + 2)
            Using lobjBrush As New SolidBrush(Color.FromArgb(160, Color.Black))
                e.Graphics.FillRectangle(lobjBrush, lobjStrip)
            End Using
            System.Windows.Forms.TextRenderer.DrawText(e.Graphics, mstrTitle, lobjFont, lobjStrip, lobjColor, System.Windows.Forms.TextFormatFlags.HorizontalCenter Or System.Windows.Forms.TextFormatFlags.EndEllipsis)
        End If
    End Sub

    ''' <summary>
    ''' The image as it is painted: a 24-bit image (a JPEG as read from its file) is painted from a
    ''' 32-bit copy, since Mono's GDI+ paints no 24-bit image on the screen.
    ''' </summary>
    Private Function PaintedImage() As Image
        ' Images in any other pixel format are painted as they are.
        If Image.PixelFormat <> Imaging.PixelFormat.Format24bppRgb Then Return Image
        If mobjPaintedSource IsNot Image Then
            ' The previous copy belongs to this control alone, so it is disposed before being
            ' replaced.
            If mobjPainted IsNot Nothing Then mobjPainted.Dispose()
            ' A Bitmap built from an Image is a 32bpp ARGB copy.
            mobjPainted = New Bitmap(Image)
            mobjPaintedSource = Image
        End If
        Return mobjPainted
    End Function

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        Update_ScrollBars()
    End Sub

    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        ' mbolFocus tracks the mouse hovering, not keyboard focus; it selects the focus title font
        ' and colour and ColorFocus.
        mbolFocus = True
        Invalidate()
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        mbolFocus = False
        Invalidate()
        MyBase.OnMouseLeave(e)
    End Sub

    Protected Overrides Sub OnClick(ByVal e As EventArgs)
        MyBase.OnClick(e)
        ' ImageClick is raised after the base Click handlers have run.
        RaiseEvent ImageClick(Me)
    End Sub

    Private Sub mobjMenuItem1_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles mobjMenuItem1.Click
        ' Toggling through the property keeps the check mark and the scroll bars in step.
        FlagPerformBestFit = Not mbolPerformBestFit
    End Sub

    Private Sub mobjMenuItem5_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles mobjMenuItem5.Click
        RaiseEvent ImageDisplayProperties(Me)
    End Sub

    Private Sub mobjScroll_Scroll(ByVal vobjSender As Object, ByVal vobjEventArgs As System.Windows.Forms.ScrollEventArgs) Handles mobjScrollH.Scroll, mobjScrollV.Scroll
        ' Scrolling only repaints; OnPaint reads the bars' Value to place the image.
        Invalidate()
    End Sub
End Class
