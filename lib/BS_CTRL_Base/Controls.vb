''' <summary>A label; made with a container, it is disposed with it.</summary>
Public Class Label
    Inherits System.Windows.Forms.Label

    Public Sub New()
    End Sub

    Public Sub New(ByVal vobjContainer As IContainer)
        vobjContainer.Add(Me)
    End Sub
End Class

''' <summary>A link label; made with a container, it is disposed with it.</summary>
Public Class LinkLabel
    Inherits System.Windows.Forms.LinkLabel

    Public Sub New()
    End Sub

    Public Sub New(ByVal vobjContainer As IContainer)
        vobjContainer.Add(Me)
    End Sub

    ''' <summary>
    ''' Mono cuts off the first letters of a link label's text drawn anywhere but at its left edge,
    ''' so a label centred across becomes one as wide as its text, centred where it was.
    ''' </summary>
    Public Shadows Property TextAlign() As ContentAlignment
        Get
            Return MyBase.TextAlign
        End Get
        Set(ByVal vobjValue As ContentAlignment)
            Dim lobjAlign As ContentAlignment = vobjValue
            Select Case vobjValue
                Case ContentAlignment.TopCenter : lobjAlign = ContentAlignment.TopLeft
                Case ContentAlignment.MiddleCenter : lobjAlign = ContentAlignment.MiddleLeft
                Case ContentAlignment.BottomCenter : lobjAlign = ContentAlignment.BottomLeft
            End Select
            MyBase.TextAlign = lobjAlign
            If lobjAlign <> vobjValue Then
                Dim lintWidth As Integer = Math.Min(Width, System.Windows.Forms.TextRenderer.MeasureText(Text, Font, Size.Empty, System.Windows.Forms.TextFormatFlags.NoPadding).Width + 2)
                SetBounds(Left + (Width - lintWidth) \ 2, Top, lintWidth, Height)
            End If
        End Set
    End Property
End Class

''' <summary>A group box; made with a container, it is disposed with it.</summary>
Public Class GroupBox
    Inherits System.Windows.Forms.GroupBox

    Public Sub New()
    End Sub

    Public Sub New(ByVal vobjContainer As IContainer)
        vobjContainer.Add(Me)
    End Sub
End Class

''' <summary>
''' A button with a tool tip, a text colour (ColorDefault) and a colour of its picture shown as
''' transparent (ColorTransparent).
''' </summary>
Public Class Button
    Inherits System.Windows.Forms.Button

    Private mobjToolTip As New System.Windows.Forms.ToolTip
    Private mobjColorTransparent As Color = Color.Empty

    Public Sub New()
    End Sub

    Public Sub New(ByVal vobjContainer As IContainer)
        vobjContainer.Add(Me)
    End Sub

    Public Property ToolTip() As String
        Get
            Return mobjToolTip.GetToolTip(Me)
        End Get
        Set(ByVal vstrValue As String)
            mobjToolTip.SetToolTip(Me, vstrValue)
        End Set
    End Property

    Public Property ColorDefault() As Color
        Get
            Return ForeColor
        End Get
        Set(ByVal vobjValue As Color)
            ForeColor = vobjValue
        End Set
    End Property

    Public Property ColorTransparent() As Color
        Get
            Return mobjColorTransparent
        End Get
        Set(ByVal vobjValue As Color)
            mobjColorTransparent = vobjValue
            If TypeOf Image Is Bitmap Then CType(Image, Bitmap).MakeTransparent(vobjValue)
        End Set
    End Property

    ''' <summary>
    ''' Mono draws no text on a button too low for a line of its text inside its 4-pixel margins
    ''' (a 21-pixel button in the default font), so such a button draws its text itself.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        If Text.Length > 0 AndAlso System.Windows.Forms.TextRenderer.MeasureText(Text, Font).Height > ClientSize.Height - 8 Then
            Dim lobjColor As Color
            If Enabled Then
                lobjColor = ForeColor
            Else
                lobjColor = SystemColors.GrayText
            End If
            System.Windows.Forms.TextRenderer.DrawText(e.Graphics, Text, Font, ClientRectangle, lobjColor, _
                System.Windows.Forms.TextFormatFlags.HorizontalCenter Or System.Windows.Forms.TextFormatFlags.VerticalCenter Or System.Windows.Forms.TextFormatFlags.SingleLine)
        End If
    End Sub
End Class

''' <summary>A check box that remembers the value it was given (ValueOriginal).</summary>
Public Class CheckBox
    Inherits System.Windows.Forms.CheckBox

    Public ValueOriginal As Object

    Public Sub New()
    End Sub

    Public Sub New(ByVal vobjContainer As IContainer)
        vobjContainer.Add(Me)
    End Sub
End Class

''' <summary>A radio button that remembers the value it was given (ValueOriginal).</summary>
Public Class RadioButton
    Inherits System.Windows.Forms.RadioButton

    Public ValueOriginal As Object

    Public Sub New()
    End Sub

    Public Sub New(ByVal vobjContainer As IContainer)
        vobjContainer.Add(Me)
    End Sub
End Class

''' <summary>
''' The key filter of the entry boxes: which characters a box takes. Control keys always pass.
''' </summary>
Friend Module KeyFilter
    Friend Function IsAllowed(ByVal vchrKey As Char, ByVal vstrText As String, ByVal vbolAlpha As Boolean, ByVal vbolNumeric As Boolean, ByVal vbolDecimal As Boolean, ByVal vbolSpace As Boolean, ByVal vbolNegative As Boolean) As Boolean
        If Char.IsControl(vchrKey) Then Return True
        If Char.IsDigit(vchrKey) Then Return vbolNumeric
        If vchrKey = "."c Then Return vbolDecimal AndAlso Not vstrText.Contains(".")
        If vchrKey = "-"c AndAlso vbolNegative Then Return True
        If vchrKey = " "c Then Return vbolSpace
        Return vbolAlpha
    End Function
End Module

''' <summary>
''' A text box that takes only the kinds of characters its Allow flags name, and tells whether its
''' text differs from the value it was given (ValueOriginal).
''' </summary>
Public Class TextBox
    Inherits System.Windows.Forms.TextBox

    Public AllowAlpha As Boolean = True
    Public AllowNumeric As Boolean = True
    Public AllowDecimal As Boolean = True
    Public AllowSpace As Boolean = True
    Public AllowNegative As Boolean = True
    Public ValueOriginal As Object

    Public Sub New()
    End Sub

    Public Sub New(ByVal vobjContainer As IContainer)
        vobjContainer.Add(Me)
    End Sub

    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Not IsAllowed(e.KeyChar, Text, AllowAlpha, AllowNumeric, AllowDecimal, AllowSpace, AllowNegative) Then e.Handled = True
        MyBase.OnKeyPress(e)
    End Sub

    Public Function HasValueChanged() As Boolean
        If ValueOriginal Is Nothing Then Return Text <> ""
        Return Text <> ValueOriginal.ToString
    End Function
End Class
