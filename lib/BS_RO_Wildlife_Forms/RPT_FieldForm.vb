''' <summary>
''' A blank field form, printed to be filled in by hand in the field: its title, a line each for
''' the date, the person and the property, a line for each field the form names (the columns of the
''' table its entries go into), and a box for the notes, a column every entry table has.
''' </summary>
Public MustInherit Class RPT_FieldForm
    Inherits PrintDocument

    ''' <summary>The font of the form's title.</summary>
    Private Shared ReadOnly TitleFont As New Font(FontFamily.GenericSansSerif, 18, FontStyle.Bold)
    Private Shared ReadOnly mobjLabelFont As New Font(FontFamily.GenericSansSerif, 11)

    ''' <summary>Height of one hand-written line, in hundredths of an inch (the page's unit).</summary>
    Private Const csngRow As Single = 40

    Private ReadOnly mstrTitle As String
    Private ReadOnly mobjFields As New List(Of String)(New String() {"Date", "Person", "Property"})

    Protected Sub New(ByVal vstrTitle As String, ByVal ParamArray vstrFields() As String)
        mstrTitle = vstrTitle
        mobjFields.AddRange(vstrFields)
        DocumentName = vstrTitle
    End Sub

    ''' <summary>Draws the whole form on one page, within the page's margins.</summary>
    Protected Overrides Sub OnPrintPage(ByVal e As PrintPageEventArgs)
        MyBase.OnPrintPage(e)
        Dim lobjGraphics As Graphics = e.Graphics
        Dim lobjArea As Rectangle = e.MarginBounds
        Dim lsngLabelHeight As Single = mobjLabelFont.GetHeight(100)
        Dim lsngLabelRight As Single = 0
        Dim lsngY As Single = lobjArea.Top

        lobjGraphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        ' The default report logo at the left of the title, which is centred over a rule across the page.
        DrawLogo(lobjGraphics, New RectangleF(lobjArea.Left, lsngY, lobjArea.Width, TitleFont.GetHeight(100)))
        DrawText(lobjGraphics, mstrTitle, TitleFont, New RectangleF(lobjArea.Left, lsngY, lobjArea.Width, TitleFont.GetHeight(100)), StringAlignment.Center)
        lsngY += TitleFont.GetHeight(100) + 8
        lobjGraphics.DrawLine(Pens.Black, lobjArea.Left, lsngY, lobjArea.Right, lsngY)

        ' A label per field, then each field's line from after the widest label to the right margin.
        Dim lsngTop As Single = lsngY
        For lintField As Integer = 1 To mobjFields.Count
            lsngY = lsngTop + csngRow * lintField
            lsngLabelRight = Math.Max(lsngLabelRight, DrawText(lobjGraphics, mobjFields(lintField - 1) & ":", mobjLabelFont, New RectangleF(lobjArea.Left, lsngY - lsngLabelHeight, lobjArea.Width, lsngLabelHeight), StringAlignment.Near))
        Next
        For lintField As Integer = 1 To mobjFields.Count
            lsngY = lsngTop + csngRow * lintField
            lobjGraphics.DrawLine(Pens.Black, lsngLabelRight + 8, lsngY, lobjArea.Right, lsngY)
        Next
        lsngY += csngRow

        ' The notes fill the rest of the page.
        DrawText(lobjGraphics, "Notes:", mobjLabelFont, New RectangleF(lobjArea.Left, lsngY - lsngLabelHeight, lobjArea.Width, lsngLabelHeight), StringAlignment.Near)
        lsngY += 8
        lobjGraphics.DrawRectangle(Pens.Black, lobjArea.Left, lsngY, lobjArea.Width, lobjArea.Bottom - lsngY)
        e.HasMorePages = False
    End Sub

    ''' <summary>
    ''' Draws the default report logo that Options stores (APP_DATA_IMAGES, DEFAULT_APP_REPORTLOGO)
    ''' at the left of the bounds, fitted to them; draws nothing when none is stored.
    ''' </summary>
    Public Shared Sub DrawLogo(ByVal vobjGraphics As Graphics, ByVal vobjBounds As RectangleF)
        Dim lobjLogo As New BS_DO_App_Main.TBL_APP_DATA_IMAGES
        lobjLogo.Populate("DEFAULT_APP_REPORTLOGO")
        If lobjLogo.DataSet.Tables(0).Rows.Count = 0 Then Return
        Dim lobjBytes As Object = lobjLogo.DataSet.Tables(0).Rows(0)("APP_IMAGE")
        If Not TypeOf lobjBytes Is Byte() Then Return
        Using lobjImage As Image = Image.FromStream(New IO.MemoryStream(CType(lobjBytes, Byte())))
            Dim lsngScale As Single = Math.Min(vobjBounds.Width / lobjImage.Width, vobjBounds.Height / lobjImage.Height)
            vobjGraphics.DrawImage(lobjImage, vobjBounds.Left, vobjBounds.Top, lobjImage.Width * lsngScale, lobjImage.Height * lsngScale)
        End Using
    End Sub

    ''' <summary>
    ''' Draws the text as its filled outline, which every printer and preview places like the lines
    ''' (Mono puts text drawn with DrawString elsewhere on paper than in its preview), and returns
    ''' where the text ends on the right.
    ''' </summary>
    Public Shared Function DrawText(ByVal vobjGraphics As Graphics, ByVal vstrText As String, ByVal vobjFont As Font, ByVal vobjBounds As RectangleF, ByVal vintAlignment As StringAlignment) As Single
        Using lobjPath As New Drawing2D.GraphicsPath, lobjFormat As New StringFormat
            lobjFormat.Alignment = vintAlignment
            ' The font's size in hundredths of an inch.
            lobjPath.AddString(vstrText, vobjFont.FontFamily, CInt(vobjFont.Style), vobjFont.SizeInPoints * 100 / 72, vobjBounds, lobjFormat)
            vobjGraphics.FillPath(Brushes.Black, lobjPath)
            Return lobjPath.GetBounds().Right
        End Using
    End Function
End Class
