''' <summary>The Forms menu: the printable field forms and the report viewer.</summary>
Public Class FormsTests
    <Fact>
    Public Sub EachFormsItemOpensTheViewerWithItsFormPreviewed()
        Install.Updated()
        Dim lobjMenu As New MainMenu
        Dim lobjForms As New MenuBar_Forms
        Dim lobjSeen As New List(Of String)
        lobjForms.AddMenuItem(lobjMenu, 0)
        Using lobjDialogs As New Dialogs(Function(vfrmShown As Form)
                                             Dim lfrmViewer As BS_CO_Standard.dlgReportViewer = CType(vfrmShown, BS_CO_Standard.dlgReportViewer)
                                             Previewed(lfrmViewer)
                                             lobjSeen.Add(lfrmViewer.Report.GetType.Name & ": " & lfrmViewer.ctlPage.Text)
                                             Return False
                                         End Function)
            For Each lobjGroup As MenuItem In lobjMenu.MenuItems(0).MenuItems
                For Each lobjItem As MenuItem In lobjGroup.MenuItems
                    lobjItem.PerformClick()
                Next
            Next
        End Using
        Assert.Equal(New String() {"RPT_LM_HABITAT: Page 1 of 1", "RPT_LOCATION: Page 1 of 1", _
                                   "RPT_WILDLIFE_GENERAL_HARVEST: Page 1 of 1", "RPT_WILDLIFE_GENERAL_OBSERVATION: Page 1 of 1", _
                                   "RPT_WILDLIFE_DEER_HARVEST: Page 1 of 1", "RPT_WILDLIFE_DEER_OBSERVATION: Page 1 of 1", _
                                   "RPT_WILDLIFE_DEER_SIGN: Page 1 of 1"}, lobjSeen)
    End Sub

    ''' <summary>
    ''' The first thing on each form's page is its title: the width of the topmost band of ink is
    ''' the width of the title written alone in the title font at the same scale.
    ''' </summary>
    <Fact>
    Public Sub EachFormDrawsOnePageHeadedByItsTitle()
        Dim lobjForms As New Dictionary(Of String, System.Drawing.Printing.PrintDocument) From {
            {"Habitat Management", New BS_RO_Wildlife_Forms.RPT_LM_HABITAT}, {"Location", New BS_RO_Wildlife_Forms.RPT_LOCATION},
            {"Wildlife Harvest", New BS_RO_Wildlife_Forms.RPT_WILDLIFE_GENERAL_HARVEST}, {"Wildlife Observation", New BS_RO_Wildlife_Forms.RPT_WILDLIFE_GENERAL_OBSERVATION},
            {"Deer Harvest", New BS_RO_Wildlife_Forms.RPT_WILDLIFE_DEER_HARVEST}, {"Deer Observation", New BS_RO_Wildlife_Forms.RPT_WILDLIFE_DEER_OBSERVATION},
            {"Deer Sign", New BS_RO_Wildlife_Forms.RPT_WILDLIFE_DEER_SIGN}}
        For Each lobjForm As KeyValuePair(Of String, System.Drawing.Printing.PrintDocument) In lobjForms
            Dim lobjController As New System.Drawing.Printing.PreviewPrintController
            lobjForm.Value.PrintController = lobjController
            lobjForm.Value.Print()
            Dim lobjPages() As System.Drawing.Printing.PreviewPageInfo = lobjController.GetPreviewPageInfo()
            Assert.Single(lobjPages)
            ' A page's pixel is a hundredth of an inch.
            Using lobjPage As New Bitmap(lobjPages(0).Image), lobjTitle As New Bitmap(lobjPage.Width, 100), _
                  lobjFont As New Font(BS_RO_Wildlife_Forms.RPT_FieldForm.TitleFont.FontFamily, BS_RO_Wildlife_Forms.RPT_FieldForm.TitleFont.SizeInPoints * 100 / 72, FontStyle.Bold, GraphicsUnit.Pixel), _
                  lobjGraphics As Graphics = Graphics.FromImage(lobjTitle)
                lobjGraphics.Clear(Color.White)
                lobjGraphics.DrawString(lobjForm.Key, lobjFont, Brushes.Black, 0, 0)
                Dim lintWidth As Integer = TopInkWidth(lobjTitle)
                Assert.InRange(TopInkWidth(lobjPage), lintWidth * 0.97, lintWidth * 1.03)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub ViewerPagesThroughItsReportAndPrintsItThroughTheReportsOwnController()
        Dim lobjReport As New PagesDocument
        Dim lobjPrinted As New PagesController
        Dim lobjSeen As New List(Of String)
        lobjReport.PrintController = lobjPrinted
        Dim lfrmViewer As New BS_CO_Standard.dlgReportViewer
        lfrmViewer.Report = lobjReport
        Using lobjDialogs As New Dialogs(Function(vfrmShown As Form)
                                             If vfrmShown IsNot lfrmViewer Then
                                                 vfrmShown.AcceptButton.PerformClick()
                                                 Return True
                                             End If
                                             Previewed(lfrmViewer)
                                             lobjSeen.Add(lfrmViewer.ctlPage.Text & If(lfrmViewer.ctlPrevious.Enabled, " <", "") & If(lfrmViewer.ctlNext.Enabled, " >", ""))
                                             lfrmViewer.ctlNext.PerformClick()
                                             lfrmViewer.ctlNext.PerformClick()
                                             lobjSeen.Add(lfrmViewer.ctlPage.Text & If(lfrmViewer.ctlPrevious.Enabled, " <", "") & If(lfrmViewer.ctlNext.Enabled, " >", ""))
                                             lfrmViewer.ctlPrevious.PerformClick()
                                             lobjSeen.Add(lfrmViewer.ctlPage.Text & If(lfrmViewer.ctlPrevious.Enabled, " <", "") & If(lfrmViewer.ctlNext.Enabled, " >", ""))
                                             ' Print opens the print dialog once this answer is over; OK there prints.
                                             lfrmViewer.BeginInvoke(New MethodInvoker(Sub()
                                                                                          lfrmViewer.ctlPrint.PerformClick()
                                                                                          lfrmViewer.Close()
                                                                                      End Sub))
                                             Return True
                                         End Function)
            lfrmViewer.ShowDialog()
            Assert.Equal(2, lobjDialogs.Shown.Count)
        End Using
        Assert.Equal(New String() {"Page 1 of 3 >", "Page 3 of 3 <", "Page 2 of 3 < >"}, lobjSeen)
        Assert.Equal(3, lobjPrinted.Pages)
    End Sub

    <Fact>
    Public Sub MenuReportsAReportThatCannotBeShownThroughHandleError()
        Install.Updated()
        Dim lobjForms As New MenuBar_Forms
        Using lobjDialogs As New Dialogs
            GetType(MenuBar_Forms).GetMethod("ShowReport", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lobjForms, New Object() {"not a report"})
            Assert.Single(lobjDialogs.Shown)
            Assert.Contains(": An error occurred", lobjDialogs.Shown(0))
        End Using
        Assert.Single(IO.Directory.GetFiles(IO.Path.Combine(Install.DirLocal, "ERRORS")))
        Assert.DoesNotContain(Application.OpenForms.Cast(Of Form), Function(vfrmOpen As Form) TypeOf vfrmOpen Is BS_COMM_DIALOGS.DlgProgressIndicator)
    End Sub

    ''' <summary>The default report logo that Options stores is drawn in the header of a field form.</summary>
    <Fact>
    Public Sub FormsHeaderCarriesTheStoredDefaultReportLogo()
        Install.Updated()
        Assert.Equal(0, RedInHeader())
        Using lobjLogo As New Bitmap(60, 40), lobjGraphics As Graphics = Graphics.FromImage(lobjLogo)
            lobjGraphics.Clear(Color.Red)
            Call New dlgOptions().InfoSave_App_DATA_IMAGES(lobjLogo, "DEFAULT_APP_REPORTLOGO")
        End Using
        Assert.InRange(RedInHeader(), 200, Integer.MaxValue)
    End Sub

    ''' <summary>The red pixels above the rule under the Deer Observation form's title (a page pixel is a hundredth of an inch).</summary>
    Private Shared Function RedInHeader() As Integer
        Dim lobjForm As New BS_RO_Wildlife_Forms.RPT_WILDLIFE_DEER_OBSERVATION
        Dim lobjController As New System.Drawing.Printing.PreviewPrintController
        Dim lintRed As Integer = 0
        lobjForm.PrintController = lobjController
        lobjForm.Print()
        Using lobjPage As New Bitmap(lobjController.GetPreviewPageInfo()(0).Image)
            For lintY As Integer = 0 To lobjForm.DefaultPageSettings.Margins.Top + 30
                For lintX As Integer = 0 To lobjPage.Width - 1
                    Dim lobjPixel As Color = lobjPage.GetPixel(lintX, lintY)
                    If lobjPixel.R > 200 AndAlso lobjPixel.G < 80 AndAlso lobjPixel.B < 80 Then lintRed += 1
                Next
            Next
        End Using
        Return lintRed
    End Function

    ''' <summary>Waits until the viewer's preview has been drawn, which tells the page.</summary>
    Private Shared Sub Previewed(ByVal vfrmViewer As BS_CO_Standard.dlgReportViewer)
        Dim ldatEnd As Date = Date.Now.AddSeconds(10)
        Do While vfrmViewer.ctlPage.Text = "" AndAlso Date.Now < ldatEnd
            Application.DoEvents()
        Loop
    End Sub

    ''' <summary>The width of the first band of rows from the top that holds dark pixels.</summary>
    Private Shared Function TopInkWidth(ByVal vobjImage As Bitmap) As Integer
        Dim lintLeft As Integer = Integer.MaxValue, lintRight As Integer = -1
        For lintY As Integer = 0 To vobjImage.Height - 1
            Dim lbolInk As Boolean = False
            For lintX As Integer = 0 To vobjImage.Width - 1
                If vobjImage.GetPixel(lintX, lintY).GetBrightness < 0.5 Then
                    lbolInk = True
                    lintLeft = Math.Min(lintLeft, lintX)
                    lintRight = Math.Max(lintRight, lintX)
                End If
            Next
            If Not lbolInk AndAlso lintRight >= 0 Then Exit For
        Next
        Return lintRight - lintLeft + 1
    End Function

    ''' <summary>A report of three pages.</summary>
    Private Class PagesDocument
        Inherits System.Drawing.Printing.PrintDocument
        Private mintPage As Integer

        Protected Overrides Sub OnBeginPrint(ByVal e As System.Drawing.Printing.PrintEventArgs)
            MyBase.OnBeginPrint(e)
            mintPage = 0
        End Sub

        Protected Overrides Sub OnPrintPage(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
            mintPage += 1
            e.Graphics.DrawString("Page " & mintPage, SystemFonts.DefaultFont, Brushes.Black, 100, 100)
            e.HasMorePages = mintPage < 3
        End Sub
    End Class

    ''' <summary>Stands for the printer: counts the pages it is given.</summary>
    Private Class PagesController
        Inherits System.Drawing.Printing.PrintController
        Public Pages As Integer

        Public Overrides Function OnStartPage(ByVal vobjDocument As System.Drawing.Printing.PrintDocument, ByVal e As System.Drawing.Printing.PrintPageEventArgs) As Graphics
            Pages += 1
            Return Graphics.FromImage(New Bitmap(100, 100))
        End Function
    End Class
End Class
