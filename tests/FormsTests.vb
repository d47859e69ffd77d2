''' <summary>The Forms menu: the printable field forms and the report viewer.</summary>
Public Class FormsTests
    ''' <summary>
    ''' Every item under every group of the Forms menu is clicked, and each must open the report
    ''' viewer on a one-page preview of its own form.
    ''' </summary>
    <Fact>
    Public Sub EachFormsItemOpensTheViewerWithItsFormPreviewed()
        Install.Updated()
        Dim lobjMenu As New MainMenu
        Dim lobjForms As New MenuBar_Forms
        Dim lobjSeen As New List(Of String)
        ' Index 0 puts the Forms menu first in the main menu, which is why the loop below reads
        ' MenuItems(0).
        lobjForms.AddMenuItem(lobjMenu, 0)
        ' Each click opens the report viewer. The answer waits for the preview to be drawn,
        ' records what it shows, and then returns False.
        Using lobjDialogs As New Dialogs(Function(vfrmShown As Form)
                                             Dim lfrmViewer As BS_CO_Standard.dlgReportViewer = CType(vfrmShown, BS_CO_Standard.dlgReportViewer)
                                             Previewed(lfrmViewer)
                                             ' The report class name and the viewer's page text
                                             ' together tell which form was previewed and how many
                                             ' pages it has.
                                             lobjSeen.Add(lfrmViewer.Report.GetType.Name & ": " & lfrmViewer.ctlPage.Text)
                                             Return False
                                         End Function)
            ' Items sit one level below their groups, so every item of every group is clicked in
            ' menu order, which the expected list follows.
            For Each lobjGroup As MenuItem In lobjMenu.MenuItems(0).MenuItems
                For Each lobjItem As MenuItem In lobjGroup.MenuItems
                    lobjItem.PerformClick()
                Next
            Next
        End Using
        ' Seven forms, each a single page, in the order the menu lists them.
        Assert.Equal(New String() {"RPT_LM_HABITAT: Page 1 of 1", "RPT_LOCATION: Page 1 of 1", _
                                   "RPT_WILDLIFE_GENERAL_HARVEST: Page 1 of 1", "RPT_WILDLIFE_GENERAL_OBSERVATION: Page 1 of 1", _
                                   "RPT_WILDLIFE_DEER_HARVEST: Page 1 of 1", "RPT_WILDLIFE_DEER_OBSERVATION: Page 1 of 1", _
                                   "RPT_WILDLIFE_DEER_SIGN: Page 1 of 1"}, lobjSeen)
    End Sub

    ''' <summary>
    ''' A report that cannot be shown must go through the error path: exactly one message, one
    ''' logged error file and no progress window left open.
    ''' </summary>
    <Fact>
    Public Sub MenuReportsAReportThatCannotBeShownThroughHandleError()
        Install.Updated()
        Dim lobjForms As New MenuBar_Forms
        Using lobjDialogs As New Dialogs
            ' ShowReport is private, so reflection calls it; a string in place of a report makes
            ' showing it fail.
            GetType(MenuBar_Forms).GetMethod("ShowReport", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lobjForms, New Object() {"not a report"})
            Assert.Single(lobjDialogs.Shown)
            Assert.Contains(": An error occurred", lobjDialogs.Shown(0))
        End Using
        ' Fresh deleted the ERRORS folder, so a single file there means this one failure was
        ' logged exactly once.
        Assert.Single(IO.Directory.GetFiles(IO.Path.Combine(Install.DirLocal, "ERRORS")))
        Assert.DoesNotContain(Application.OpenForms.Cast(Of Form), Function(vfrmOpen As Form) TypeOf vfrmOpen Is BS_COMM_DIALOGS.DlgProgressIndicator)
    End Sub

    ''' <summary>The default report logo that Options stores is drawn in the header of a field form.</summary>
    <Fact>
    Public Sub FormsHeaderCarriesTheStoredDefaultReportLogo()
        Install.Updated()
        ' A fresh install has no stored logo, so the header starts with no red pixels at all.
        Assert.Equal(0, RedInHeader())
        Using lobjLogo As New Bitmap(60, 40), lobjGraphics As Graphics = Graphics.FromImage(lobjLogo)
            lobjGraphics.Clear(Color.Red)
            ' Call is needed because a Visual Basic statement cannot start with New; the logo is a
            ' solid red 60 by 40 bitmap, so any red found in the header comes from it.
            Call New dlgOptions().InfoSave_App_DATA_IMAGES(lobjLogo, "DEFAULT_APP_REPORTLOGO")
        End Using
        ' At least 200 red pixels, against 0 before, shows the stored logo reached the form's
        ' header.
        Assert.InRange(RedInHeader(), 200, Integer.MaxValue)
    End Sub

    ''' <summary>The red pixels above the rule under the Deer Observation form's title (a page pixel is a hundredth of an inch).</summary>
    Private Shared Function RedInHeader() As Integer
        Dim lobjForm As New BS_RO_Wildlife_Forms.RPT_WILDLIFE_DEER_OBSERVATION
        ' The preview controller renders pages to images instead of a printer, so Print returns
        ' without printing and the first page can be read back.
        Dim lobjController As New System.Drawing.Printing.PreviewPrintController
        Dim lintRed As Integer = 0
        lobjForm.PrintController = lobjController
        lobjForm.Print()
        ' The preview page is copied into a Bitmap so GetPixel can read it.
        Using lobjPage As New Bitmap(lobjController.GetPreviewPageInfo()(0).Image)
            ' Rows run from the page's top edge to 30 below the top margin, covering the header
            ' down to the title rule; every column of each row is scanned.
            For lintY As Integer = 0 To lobjForm.DefaultPageSettings.Margins.Top + 30
                For lintX As Integer = 0 To lobjPage.Width - 1
                    Dim lobjPixel As Color = lobjPage.GetPixel(lintX, lintY)
                    ' Only strongly red pixels count: R above 200 with both G and B below 80.
                    If lobjPixel.R > 200 AndAlso lobjPixel.G < 80 AndAlso lobjPixel.B < 80 Then lintRed += 1
                Next
            Next
        End Using
        Return lintRed
    End Function

    ''' <summary>Waits until the viewer's preview has been drawn, which tells the page.</summary>
    Private Shared Sub Previewed(ByVal vfrmViewer As BS_CO_Standard.dlgReportViewer)
        ' Gives up after ten seconds, so a viewer that never draws fails the test's assertion
        ' instead of hanging it.
        Dim ldatEnd As Date = Date.Now.AddSeconds(10)
        ' DoEvents lets the viewer process its messages and draw the preview, which is what fills
        ' in ctlPage's text.
        Do While vfrmViewer.ctlPage.Text = "" AndAlso Date.Now < ldatEnd
            Application.DoEvents()
        Loop
    End Sub
End Class
