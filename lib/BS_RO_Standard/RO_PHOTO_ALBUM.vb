''' <summary>The printable photo album of a journal's images that match a search.</summary>
Public Class RO_PHOTO_ALBUM
    ''' <summary>
    ''' Nothing until CreateReport sets it; callers print or preview this document.
    ''' </summary>
    Public Report As PrintDocument

    ''' <summary>
    ''' Report becomes the album of the journal's images that the search values (as
    ''' DO_Wildlife.GetImages_WildlifeSearch takes them) find, in the album's order.
    ''' </summary>
    Public Sub CreateReport(ByVal vintJournal_ID As Integer, ByVal vobjAGE As Object, ByVal vobjANTLERSCORE_MAX As Object, ByVal vobjANTLERSCORE_MIN As Object, ByVal vobjDateStart As Object, ByVal vobjDateEnd As Object, ByVal vobjTypeEntry As Object, ByVal vobjLOCATION_ID As Object, ByVal vobjPERSON_ID As Object, ByVal vobjPERSON_JOURNAL_ID As Object, ByVal vobjPROPERTY_ID As Object, ByVal vobjPROPERTY_JOURNAL_ID As Object, ByVal vobjSEX As Object, ByVal vobjTRACKINGNO_ID As Object, ByVal vobjTRACKINGNO_JOURNAL_ID As Object, ByVal vobjWILDLIFETYPE_ID As Object, ByVal vobjWILDLIFETYPE_JOURNAL_ID As Object)
        Dim lobjSearch As New BS_DO_Wildlife.DO_Wildlife
        ' Filled through the last argument of GetImages_WildlifeSearch; the album reads its first
        ' table, so the search must leave it set.
        Dim lobjImages As DataSet = Nothing
        ' The count comes first so that the fetch below can ask for every matching image at once;
        ' CInt throws OverflowException past Integer.MaxValue.
        Dim llngCount As Long = lobjSearch.GetImages_WildlifeSearch_Count(vintJournal_ID, vobjAGE, vobjANTLERSCORE_MAX, vobjANTLERSCORE_MIN, vobjDateStart, vobjDateEnd, vobjTypeEntry, vobjLOCATION_ID, vobjPERSON_ID, vobjPERSON_JOURNAL_ID, vobjPROPERTY_ID, vobjPROPERTY_JOURNAL_ID, vobjSEX, vobjTRACKINGNO_ID, vobjTRACKINGNO_JOURNAL_ID, vobjWILDLIFETYPE_ID, vobjWILDLIFETYPE_JOURNAL_ID)
        ' From before the first image (entry 0, image 0) on.
        lobjSearch.GetImages_WildlifeSearch(False, True, CInt(llngCount), 0, 0, vintJournal_ID, vobjAGE, vobjANTLERSCORE_MAX, vobjANTLERSCORE_MIN, vobjDateStart, vobjDateEnd, vobjTypeEntry, vobjLOCATION_ID, vobjPERSON_ID, vobjPERSON_JOURNAL_ID, vobjPROPERTY_ID, vobjPROPERTY_JOURNAL_ID, vobjSEX, vobjTRACKINGNO_ID, vobjTRACKINGNO_JOURNAL_ID, vobjWILDLIFETYPE_ID, vobjWILDLIFETYPE_JOURNAL_ID, lobjImages)
        ' The rows must carry IMAGE_ORIGINAL, IMAGE_THUMBNAIL and ORIG_FILENAME, the columns each
        ' page reads.
        Report = New PhotoAlbum(lobjImages.Tables(0))
    End Sub

    ''' <summary>
    ''' The album's pages: under the title, the images three across and four down, each fitted to
    ''' its cell with its file name beneath.
    ''' </summary>
    Private Class PhotoAlbum
        Inherits PrintDocument

        Private Shared ReadOnly mobjTitleFont As New Font(FontFamily.GenericSansSerif, 16, FontStyle.Bold)
        Private Shared ReadOnly mobjNameFont As New Font(FontFamily.GenericSansSerif, 9)
        Private Const cintColumns As Integer = 3
        Private Const cintRows As Integer = 4

        Private ReadOnly mobjImages As DataTable
        ''' <summary>
        ''' Index of the next row to draw, carried from page to page; OnBeginPrint resets it, so a
        ''' preview followed by a print both start at the first image.
        ''' </summary>
        Private mintNext As Integer

        Public Sub New(ByVal vobjImages As DataTable)
            mobjImages = vobjImages
            DocumentName = "Photo Album"
        End Sub

        Protected Overrides Sub OnBeginPrint(ByVal e As PrintEventArgs)
            MyBase.OnBeginPrint(e)
            mintNext = 0
        End Sub

        Protected Overrides Sub OnPrintPage(ByVal e As PrintPageEventArgs)
            MyBase.OnPrintPage(e)
            Dim lobjArea As Rectangle = e.MarginBounds
            ' GetHeight(100) gives the line height at 100 dots per inch, that is, in hundredths of
            ' an inch, the page's unit; the logo gets the band less these 12.
            Dim lsngTitle As Single = mobjTitleFont.GetHeight(100) + 12
            Dim lsngName As Single = mobjNameFont.GetHeight(100) + 4
            Dim lsngWidth As Single = CSng(lobjArea.Width / cintColumns)
            ' For example, in a 650 by 900 margin area with a 40-high title band, each cell is 650
            ' / 3 ≈ 216.7 wide and (900 − 40) / 4 = 215 high.
            Dim lsngHeight As Single = CSng((lobjArea.Height - lsngTitle) / cintRows)

            BS_RO_Wildlife_Forms.RPT_FieldForm.DrawLogo(e.Graphics, New RectangleF(lobjArea.Left, lobjArea.Top, lobjArea.Width, lsngTitle - 12))
            BS_RO_Wildlife_Forms.RPT_FieldForm.DrawText(e.Graphics, DocumentName, mobjTitleFont, New RectangleF(lobjArea.Left, lobjArea.Top, lobjArea.Width, lsngTitle), StringAlignment.Center)
            For lintCell As Integer = 0 To cintColumns * cintRows - 1
                ' The final page may hold fewer than twelve images; with no rows, the page shows
                ' only the logo and the title.
                If mintNext >= mobjImages.Rows.Count Then Exit For
                Dim lobjRow As DataRow = mobjImages.Rows(mintNext)
                ' Cells fill row by row: cell 5 lands in column 5 Mod 3 = 2 and row 5 \ 3 = 1, and
                ' the 6 and 12 leave a 6-unit gutter on each side.
                Dim lobjCell As New RectangleF(lobjArea.Left + (lintCell Mod cintColumns) * lsngWidth + 6, lobjArea.Top + lsngTitle + (lintCell \ cintColumns) * lsngHeight + 6, lsngWidth - 12, lsngHeight - 12)
                Using lobjImage As Image = BS_DO_App_Main.TBL_APP_ENTRY_JOURNAL_IMAGES.Picture(lobjRow("IMAGE_ORIGINAL"), lobjRow("IMAGE_THUMBNAIL"))
                    If lobjImage IsNot Nothing Then
                        ' The smaller ratio fits the image above the name band and keeps its
                        ' shape. For example, a 400 × 300 image in a 204.7 × 203 cell with an
                        ' 18-high name band scales by min(0.512, 0.617) = 0.512, to 204.7 × 153.5;
                        ' small images are enlarged the same way.
                        Dim lsngScale As Single = Math.Min(lobjCell.Width / lobjImage.Width, (lobjCell.Height - lsngName) / lobjImage.Height)
                        ' Centred across the cell, top-aligned.
                        e.Graphics.DrawImage(lobjImage, lobjCell.Left + (lobjCell.Width - lobjImage.Width * lsngScale) / 2, lobjCell.Top, lobjImage.Width * lsngScale, lobjImage.Height * lsngScale)
                    End If
                End Using
                ' The frame is drawn even when Picture returns Nothing, marking the empty cell.
                e.Graphics.DrawRectangle(Pens.Gray, lobjCell.Left, lobjCell.Top, lobjCell.Width, lobjCell.Height - lsngName)
                BS_RO_Wildlife_Forms.RPT_FieldForm.DrawText(e.Graphics, lobjRow("ORIG_FILENAME").ToString, mobjNameFont, New RectangleF(lobjCell.Left, lobjCell.Bottom - lsngName + 2, lobjCell.Width, lsngName), StringAlignment.Center)
                mintNext += 1
            Next
            ' Another page is asked for while rows remain.
            e.HasMorePages = mintNext < mobjImages.Rows.Count
        End Sub
    End Class
End Class
