''' <summary>
''' Paints the background of an MDI window's client area: its BackColor and an Image, stretched
''' over the area (StretchImage) or placed by ImageAlign.
''' </summary>
Public Class MdiClientController
    Inherits Component

    Private mobjParentForm As System.Windows.Forms.Form
    ''' <summary>
    ''' WithEvents lets the Resize and Paint handlers below follow whichever MdiClient FindClient
    ''' picks.
    ''' </summary>
    Private WithEvents mobjClient As System.Windows.Forms.MdiClient
    Private mobjBackColor As Color = SystemColors.AppWorkspace
    Private mobjImage As Image
    Private mobjImageAlign As ContentAlignment = ContentAlignment.MiddleCenter
    Private mbolStretchImage As Boolean

    Public Property ParentForm() As System.Windows.Forms.Form
        Get
            Return mobjParentForm
        End Get
        Set(ByVal vobjValue As System.Windows.Forms.Form)
            mobjParentForm = vobjValue
            ' The MdiClient may be added only after ParentForm is set, so each added control
            ' triggers another search. A Nothing value fails here, since AddHandler needs an
            ' object.
            AddHandler mobjParentForm.ControlAdded, AddressOf ParentForm_ControlAdded
            FindClient()
        End Set
    End Property

    Public Property BackColor() As Color
        Get
            Return mobjBackColor
        End Get
        Set(ByVal vobjValue As Color)
            mobjBackColor = vobjValue
            Refresh()
        End Set
    End Property

    Public Property Image() As Image
        Get
            Return mobjImage
        End Get
        Set(ByVal vobjValue As Image)
            mobjImage = vobjValue
            Refresh()
        End Set
    End Property

    Public Property ImageAlign() As ContentAlignment
        Get
            Return mobjImageAlign
        End Get
        Set(ByVal vobjValue As ContentAlignment)
            mobjImageAlign = vobjValue
            Refresh()
        End Set
    End Property

    Public Property StretchImage() As Boolean
        Get
            Return mbolStretchImage
        End Get
        Set(ByVal vbolValue As Boolean)
            mbolStretchImage = vbolValue
            Refresh()
        End Set
    End Property

    Private Sub ParentForm_ControlAdded(ByVal vobjSender As Object, ByVal vobjEventArgs As System.Windows.Forms.ControlEventArgs)
        FindClient()
    End Sub

    Private Sub FindClient()
        For Each lobjControl As System.Windows.Forms.Control In mobjParentForm.Controls
            ' The loop does not stop early, so if there were several MdiClients the last one would
            ' be used.
            If TypeOf lobjControl Is System.Windows.Forms.MdiClient Then mobjClient = CType(lobjControl, System.Windows.Forms.MdiClient)
        Next
        Refresh()
    End Sub

    Private Sub Refresh()
        ' Until a client is found, the property setters only store their values; FindClient
        ' applies them once it finds one.
        If mobjClient Is Nothing Then Exit Sub
        mobjClient.BackColor = mobjBackColor
        mobjClient.Invalidate()
    End Sub

    Private Sub mobjClient_Resize(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles mobjClient.Resize
        ' Where the image is drawn depends on the area's size, so the whole area is repainted.
        mobjClient.Invalidate()
    End Sub

    Private Sub mobjClient_Paint(ByVal vobjSender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles mobjClient.Paint
        Dim lobjArea As Rectangle = mobjClient.ClientRectangle
        e.Graphics.Clear(mobjBackColor)
        If mobjImage Is Nothing Then Exit Sub
        If mbolStretchImage Then
            e.Graphics.DrawImage(mobjImage, lobjArea)
            Exit Sub
        End If
        ' These start as the offsets for right or bottom alignment. Example: area 800x600 and
        ' image 200x100 give left 600, halved to 300 for centre or set to 0 for left. An image
        ' larger than the area gives negative offsets, so it is cropped.
        Dim lintLeft As Integer = lobjArea.Width - mobjImage.Width
        Dim lintTop As Integer = lobjArea.Height - mobjImage.Height
        ' The right-hand alignments match no Case and keep the full difference.
        Select Case mobjImageAlign
            Case ContentAlignment.TopLeft, ContentAlignment.MiddleLeft, ContentAlignment.BottomLeft : lintLeft = 0
            Case ContentAlignment.TopCenter, ContentAlignment.MiddleCenter, ContentAlignment.BottomCenter : lintLeft \= 2
        End Select
        Select Case mobjImageAlign
            Case ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight : lintTop = 0
            Case ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight : lintTop \= 2
        End Select
        e.Graphics.DrawImage(mobjImage, lintLeft, lintTop, mobjImage.Width, mobjImage.Height)
    End Sub
End Class
