''' <summary>The deer observation rows that the album tests write.</summary>
Public Class AlbumSearchTests
    ''' <summary>
    ''' Writes an entry (type 4) of the journal on the date with an image per observation given as
    ''' "gender,age[,antler score]" (the score in a _MI_BUCK row), named "E{entry}I{image}".
    ''' </summary>
    Public Shared Sub Entry(ByVal vintJournal As Integer, ByVal vintEntry As Integer, ByVal vstrDate As String, ByVal ParamArray vastrImages() As String)
        ' The journal row and its deer row are written in one call under the same journal and
        ' entry key, so the image and observation rows below can join both by that key.
        Install.Execute(String.Format("INSERT INTO APP_ENTRY_JOURNAL (JOURNAL_ID, ENTRY_ID, ENTRY_DATE, ENTRY_DESC, ENTRY_SEQ, TYPEENTRY_ID) VALUES ({0}, {1}, '{2}', 'AutoLoaded Whitetail Observation', 0, 4); " & _
            "INSERT INTO APP_ENTRY_WILDLIFE_DEER (JOURNAL_ID, ENTRY_ID, ENTRY_TYPEDEER_ID) VALUES ({0}, {1}, 2)", vintJournal, vintEntry, vstrDate))
        ' Image IDs count from 1, and each value in vastrImages becomes one image. An empty
        ' ParamArray writes the entry alone, with no images.
        For lintImage As Integer = 1 To vastrImages.Length
            ' "B,3.5,150" splits into {"B", "3.5", "150"}. Every value needs at least the gender
            ' and age parts, because index 1 is read unconditionally.
            Dim lastrValues() As String = vastrImages(lintImage - 1).Split(","c)
            ' ORIG_FILENAME reuses format arguments {1} and {2}, so entry 2, image 3 is named
            ' "E2I3". The other tests compare the album's box titles against these names.
            Install.Execute(String.Format("INSERT INTO APP_ENTRY_JOURNAL_IMAGES (JOURNAL_ID, ENTRY_ID, IMAGE_ID, ORIG_FILENAME) VALUES ({0}, {1}, {2}, 'E{1}I{2}'); " & _
                "INSERT INTO APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS (JOURNAL_ID, ENTRY_ID, IMAGE_ID, GENDER, ESTIMATED_AGE) VALUES ({0}, {1}, {2}, '{3}', '{4}')", vintJournal, vintEntry, lintImage, lastrValues(0), lastrValues(1)))
            ' Only a third part writes the antler-score row. "D,1.5" therefore leaves
            ' APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_MI_BUCK without a row for that image.
            If lastrValues.Length > 2 Then Install.Execute(String.Format("INSERT INTO APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_MI_BUCK (JOURNAL_ID, ENTRY_ID, IMAGE_ID, ANTLER_BC_UNOFFICIAL) VALUES ({0}, {1}, {2}, '{3}')", vintJournal, vintEntry, lintImage, lastrValues(2)))
        Next
    End Sub
End Class

''' <summary>The album window's grids for the window's size.</summary>
Public Class AlbumGridTests
    <Fact>
    Public Sub ResizeBuildsTwoFacingGridsThatFitTheWindow()
        Using lfrmAlbum As New mdpMainDD
            ' Setting Size raises the resize that builds the grids. 800 x 640 fits 3 columns by 5
            ' rows in each of the two grids.
            lfrmAlbum.Size = New Size(800, 640)
            Dim lobjBoxes() As BS_CTRL_Base.PictureBox = lfrmAlbum.Controls.OfType(Of BS_CTRL_Base.PictureBox).ToArray
            ' That is 15 boxes per grid, two grids, 30 in all.
            Assert.Equal(30, lobjBoxes.Length)
            Assert.All(lobjBoxes, Sub(o) Assert.Equal(New Size(109, 108), o.Size))
            Dim lintRight As Integer = lfrmAlbum.ctlBinder.Right + 2
            ' Boxes are ordered row by row. The left grid starts at x 25 and steps by the 109 cell
            ' width, so the fourth box wraps back to 25 on the next row.
            Assert.Equal({25, 134, 243, 25, 134}, lobjBoxes.Take(5).Select(Function(o) o.Left))
            ' Rows start at y 20 and step by the 108 cell height.
            Assert.Equal({20, 20, 20, 128, 128}, lobjBoxes.Take(5).Select(Function(o) o.Top))
            ' Box 16 (index 15) opens the right grid, placed 2 pixels past the binder's right
            ' edge, with the same 109 step.
            Assert.Equal({lintRight, lintRight + 109, lintRight + 218}, lobjBoxes.Skip(15).Take(3).Select(Function(o) o.Left))
            ' The last box sits in the fifth row: 20 + 4 × 108 = 452.
            Assert.Equal(452, lobjBoxes.Last.Top)
            ' Too low for a row of cells: the boxes stay as they were.
            lfrmAlbum.Size = New Size(800, 150)
            ' The comparison is by reference, so it checks that the same box instances remain
            ' rather than new ones.
            Assert.Equal(lobjBoxes, lfrmAlbum.Controls.OfType(Of BS_CTRL_Base.PictureBox))
        End Using
    End Sub
End Class

''' <summary>The album program started on an updated database with a registration of the test's own.</summary>
Public Class AlbumTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for every test, so each test gets its own album window,
    ''' constructor setup and Dispose.
    ''' </summary>
    Private ReadOnly mfrmAlbum As New mdpMainDD

    Public Sub New()
        ' The database is brought up to date first, so the startup path in the tests does not run
        ' the update (the fresh-install test replaces this with Install.Fresh).
        Install.Updated()
        ' The product is registered as type 2000 and dated now.
        Install.Register(2000, Date.Now)
    End Sub

    ''' <summary>Shows the album at the size of two 3 x 5 grids; the windows that opened.</summary>
    Private Function Start() As List(Of String)
        ' Dialogs must exist before Show, so the splash and any startup windows are answered
        ' rather than blocking.
        Using lobjDialogs As New Dialogs
            mfrmAlbum.Show()
            ' Startup can close the window (on a fresh install), so the resize is made only while
            ' it is still visible.
            If mfrmAlbum.Visible Then mfrmAlbum.Size = New Size(800, 640)
            Return lobjDialogs.Shown
        End Using
    End Function

    ''' <summary>
    ''' Clicking Done while a Dialogs is alive closes any window that closing raises. The window is
    ''' then disposed whether or not it was showing.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Using lobjDialogs As New Dialogs
            If mfrmAlbum.Visible Then mfrmAlbum.ctlDone.PerformClick()
        End Using
        mfrmAlbum.Dispose()
    End Sub

    ''' <summary>The names in the boxes, left grid then right, up to the last box holding one.</summary>
    Private Function Shown() As String
        ' Boxes with no image add empty titles. TrimEnd removes the trailing commas, so 15 images
        ' in 30 boxes give just "E31I1,...,E45I1".
        Return String.Join(",", mfrmAlbum.Controls.OfType(Of BS_CTRL_Base.PictureBox).Select(Function(o) o.Title)).TrimEnd(","c)
    End Function

    Private Function Labels() As String
        ' The "<" and ">" marks record whether the previous and next buttons are enabled. For
        ' example, "Page 003 of 003| <" means only previous is enabled.
        Return mfrmAlbum.ctlLabel1.Text & "|" & mfrmAlbum.ctlLabel2.Text & If(mfrmAlbum.ctlPagePrev.Enabled, " <", "") & If(mfrmAlbum.ctlPageNext.Enabled, " >", "")
    End Function

    <Fact>
    Public Sub StartOnAFreshInstallUpdatesItAsksForActivationAndCloses()
        ' Install.Fresh replaces the constructor's updated database.
        Install.Fresh()
        Dim lobjShown As List(Of String) = Start()
        ' The splash has empty text. Because Start's Dialogs has no answer function, it closes the
        ' activation window unanswered.
        Assert.Equal({"dlgSplash: ", "dlgProductActivation: RenroVex Technologies Product Activation"}, lobjShown)
        ' Leaving activation unanswered closes the album window as well.
        Assert.False(mfrmAlbum.Visible)
        ' Closing dropped the connection: the test connects again as the program does.
        [Global].mobjApp.DirLocal = Install.DirLocal
        ' These two steps repeat what the program does to reconnect, so Install.Scalar can read
        ' the database that startup updated.
        StartModule.SetupDBConnection()
        ' One row confirms both that the update ran (the version key) and that journal 1 was
        ' created with its name.
        Assert.Equal("1.01.0010|Deer Diary", Install.Scalar("SELECT APP_VALUE || '|' || (SELECT NAME_OF_JOURNAL FROM APP_JOURNAL WHERE JOURNAL_ID = 1) FROM APP_DATA WHERE APP_KEY = 'PRODUCT_DB_VERSION'"))
    End Sub

    <Fact>
    Public Sub StartFindsTheDataFolderAndCreatesTheAlbumsJournal()
        ' On an updated, registered install, the splash is the only window.
        Assert.Equal({"dlgSplash: "}, Start())
        ' Startup records the folder it found in the shared application object.
        Assert.Equal(Install.DirLocal, [Global].mobjApp.DirLocal)
        ' Journal 1 is created with journal type 2.
        Assert.Equal("Deer Diary|2", Install.Scalar("SELECT NAME_OF_JOURNAL || '|' || TYPEJOURNAL_ID FROM APP_JOURNAL WHERE JOURNAL_ID = 1"))
        Using lobjDialogs As New Dialogs
            ' The Info button opens the About window, which Dialogs closes after recording it.
            mfrmAlbum.ctlBTN_Info.PerformClick()
            Assert.Equal({"dlgAbout: Deer Diary - About"}, lobjDialogs.Shown)
        End Using
    End Sub

    <Fact>
    Public Sub NextAndPreviousTurnSpreadsOf30And45ImagesMakeThreePagesAndASearchOrAResizeStartsAgain()
        ' 45 entries with one doe image each give 45 images.
        For lintEntry As Integer = 1 To 45
            AlbumSearchTests.Entry(1, lintEntry, "2024-10-01", "D,1.5")
        Next
        Start()
        ' The first spread holds images 1 to 30, 15 per grid.
        Dim lstrFirst As String = String.Join(",", Enumerable.Range(1, 30).Select(Function(o) "E" & o & "I1"))
        Assert.Equal(lstrFirst, Shown())
        ' Each grid is a page of 15, so 45 images make 3 pages. The left label shows page 1, the
        ' right shows page 2, and only next is enabled.
        Assert.Equal("Page 001 of 003|Page 002 of 003 >", Labels())
        mfrmAlbum.ctlPageNext.PerformClick()
        ' Images 31 to 45 fill only the left grid (page 3). The right label is empty and only
        ' previous is enabled.
        Assert.Equal(String.Join(",", Enumerable.Range(31, 15).Select(Function(o) "E" & o & "I1")), Shown())
        Assert.Equal("Page 003 of 003| <", Labels())
        mfrmAlbum.ctlPagePrev.PerformClick()
        Assert.Equal(lstrFirst, Shown())
        Assert.Equal("Page 001 of 003|Page 002 of 003 >", Labels())
        ' A search starts again at the first image.
        mfrmAlbum.ctlPageNext.PerformClick()
        ' The search is made from the second spread, so returning to page 1 shows that a search
        ' resets the position.
        Search("Doe")
        Assert.Equal(lstrFirst, Shown())
        Assert.Equal("Page 001 of 003|Page 002 of 003 >", Labels())
        ' A resize on the second spread releases the boxes and starts again at the first spread,
        ' with room for 5 x 8 cells a grid: each grid takes the 20 wanted.
        mfrmAlbum.ctlPageNext.PerformClick()
        ' The old boxes are captured so the next step can check that the resize disposed them.
        Dim lobjOld() As BS_CTRL_Base.PictureBox = mfrmAlbum.Controls.OfType(Of BS_CTRL_Base.PictureBox).ToArray
        ' At 1200 × 900 each grid holds 20, so 45 images still make 3 pages (45 / 20 rounded up),
        ' and the labels match the 15-per-grid case.
        mfrmAlbum.Size = New Size(1200, 900)
        ' The resize disposes the previous boxes instead of reusing them.
        Assert.All(lobjOld, Sub(o) Assert.True(o.IsDisposed))
        Assert.Equal(40, mfrmAlbum.Controls.OfType(Of BS_CTRL_Base.PictureBox).Count)
        Assert.Equal(String.Join(",", Enumerable.Range(1, 40).Select(Function(o) "E" & o & "I1")), Shown())
        Assert.Equal("Page 001 of 003|Page 002 of 003 >", Labels())
    End Sub

    <Fact>
    Public Sub LoadImagesSavesThePhotosOfTwoDatesUnderJournal1AndTheAlbumShowsThem()
        ' The photos go in a folder under the test's data folder.
        Dim lstrFolder As String = IO.Path.Combine(Install.DirLocal, "Camera")
        ' Files left from an earlier run would add photos, so the folder is emptied first.
        If IO.Directory.Exists(lstrFolder) Then IO.Directory.Delete(lstrFolder, True)
        IO.Directory.CreateDirectory(lstrFolder)
        ' The loader takes the photos in name order: the i-th gets the i-th date.
        For Each lstrName As String In New String() {"A.JPG", "B.JPG", "C.JPG"}
            ' The files start empty and are rewritten next, each with its own time: two on
            ' 2021-10-05 and one on 2021-10-06.
            IO.File.WriteAllBytes(IO.Path.Combine(lstrFolder, lstrName), New Byte() {})
        Next
        Dim lastrFiles() As String = IO.Directory.GetFiles(lstrFolder)
        ' Sorting matches the loader's name order, so lastrFiles(i) is the photo that receives the
        ' i-th time.
        Array.Sort(lastrFiles)
        For lintPhoto As Integer = 0 To 2
            ImageLoaderTests.WriteJpeg(lastrFiles(lintPhoto), {"2021:10:05 07:15:00", "2021:10:05 18:40:00", "2021:10:06 06:05:00"}(lintPhoto))
            ' Only the file name is kept, because both ORIG_FILENAME and the box titles hold bare
            ' names.
            lastrFiles(lintPhoto) = IO.Path.GetFileName(lastrFiles(lintPhoto))
        Next
        Start()
        Dim lobjShown As List(Of String)
        Using lobjDialogs As New Dialogs(Function(f)
                                             ' The folder browser is answered OK. Its SelectedPath
                                             ' is set from the loader's own callback before
                                             ' ctlBtn_DirImages is clicked.
                                             If f.Text = "Browse For Folder" Then
                                                 f.DialogResult = DialogResult.OK
                                             ElseIf TypeOf f Is dlgImageBulkLoader_DD Then
                                                 Dim lfrmLoader As dlgImageBulkLoader_DD = CType(f, dlgImageBulkLoader_DD)
                                                 ' BeginInvoke lets the answer function return first.
                                                 ' The clicks then run inside the loader's own modal
                                                 ' loop, and the windows they open are seen by the
                                                 ' same Dialogs.
                                                 f.BeginInvoke(New MethodInvoker(Sub()
                                                                                     lfrmLoader.ctlFolderBrowserDialog.SelectedPath = lstrFolder
                                                                                     ' Find searches nested controls (the True argument),
                                                                                     ' so these buttons are found even inside containers.
                                                                                     For Each lstrButton As String In New String() {"ctlBtn_DirImages", "ctlSetInformation"}
                                                                                         CType(lfrmLoader.Controls.Find(lstrButton, True)(0), Button).PerformClick()
                                                                                     Next
                                                                                     ' The first save of the day fails at its totals row and is made again.
                                                                                     For Each lstrEntry As String In New String() {"|Bucks|2.5|120", "2|Bucks|2.5|120|away", "2|Bucks|2.5|120", "3|Does|3.5|", "1|Quality Bucks|4.5|150"}
                                                                                         Dim lastrEntry() As String = lstrEntry.Split("|"c)
                                                                                         lfrmLoader.ctlNumberObserved.Text = lastrEntry(0)
                                                                                         ' FindStringExact turns the visible text, such as
                                                                                         ' "Quality Bucks", into the list index to select.
                                                                                         lfrmLoader.ctlSex.SelectedIndex = lfrmLoader.ctlSex.FindStringExact(lastrEntry(1))
                                                                                         lfrmLoader.ctlAge.Text = lastrEntry(2)
                                                                                         lfrmLoader.ctlAntler_BooneCrokett.Text = lastrEntry(3)
                                                                                         ' The totals table is renamed away only for the
                                                                                         ' entry marked to fail.
                                                                                         If lastrEntry.Length > 4 Then Install.Execute("ALTER TABLE APP_ENTRY_WILDLIFE_DEER__TOTALS RENAME TO TOTALS_AWAY")
                                                                                         lfrmLoader.ctlEnterDone.PerformClick()
                                                                                         ' The rename is undone right after the click, so the
                                                                                         ' following saves find the table again.
                                                                                         If lastrEntry.Length > 4 Then Install.Execute("ALTER TABLE TOTALS_AWAY RENAME TO APP_ENTRY_WILDLIFE_DEER__TOTALS")
                                                                                     Next
                                                                                     lfrmLoader.ctlClose.PerformClick()
                                                                                 End Sub))
                                             Else
                                                 ' Any other window, such as the two message boxes,
                                                 ' gets False, so Dialogs closes it.
                                                 Return False
                                             End If
                                             Return True
                                         End Function)
            ' The loader, the folder browser and the message boxes all open from this click, under
            ' the Dialogs above.
            mfrmAlbum.ctlBTN_LoadImages.PerformClick()
            lobjShown = lobjDialogs.Shown
        End Using
        ' Only the first line of each text is compared, because the error message goes on with
        ' details after a line feed.
        Assert.Equal({"dlgImageBulkLoader_DD: Image Quick Loader - Deer Observations", "DialogForm: Browse For Folder", "MessageBoxForm: The total number of deer sighted must be entered.", "MessageBoxForm: An error occurred:"}, _
                     lobjShown.Select(Function(o) o.Split(ChrW(10))(0)))
        ' All three photos show, in name order.
        Assert.Equal(String.Join(",", lastrFiles), Shown())
        ' The two photos from the 5th share entry 1 and the one from the 6th gets entry 2. Their
        ' genders follow the successful saves: Bucks, Does, Quality Bucks become B, D, B.
        Assert.Equal("1|2021-10-05|" & lastrFiles(0) & "|B;1|2021-10-05|" & lastrFiles(1) & "|D;2|2021-10-06|" & lastrFiles(2) & "|B", Install.Scalar( _
            "SELECT GROUP_CONCAT(e.ENTRY_ID || '|' || e.ENTRY_DATE || '|' || i.ORIG_FILENAME || '|' || o.GENDER, ';') FROM APP_ENTRY_JOURNAL e JOIN APP_ENTRY_JOURNAL_IMAGES i USING (JOURNAL_ID, ENTRY_ID) " & _
            "JOIN APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS o USING (JOURNAL_ID, ENTRY_ID, IMAGE_ID) WHERE e.JOURNAL_ID = 1"))
    End Sub

    <Fact>
    Public Sub SearchForBucksNarrowsTheAlbumAndCancelKeepsIt()
        ' Images 1 and 3 are bucks with antler scores, and image 2 is a doe.
        AlbumSearchTests.Entry(1, 1, "2024-10-01", "B,2.5,120", "D,1.5", "B,3.5,150")
        Start()
        Search("Buck")
        ' Only the two buck images remain.
        Assert.Equal("E1I1,E1I3", Shown())
        ' Cancel keeps the earlier buck search rather than clearing it.
        Search(Nothing)
        Assert.Equal("E1I1,E1I3", Shown())
    End Sub

    <Fact>
    Public Sub SearchThatFindsNothingEmptiesTheAlbum()
        ' 31 buck images at 15 per grid make 3 pages.
        For lintEntry As Integer = 1 To 31
            AlbumSearchTests.Entry(1, lintEntry, "2024-10-01", "B,2.5,120")
        Next
        Start()
        Search("Buck")
        Assert.Equal("Page 001 of 003|Page 002 of 003 >", Labels())
        ' No doe images exist, so this search matches nothing.
        Search("Doe")
        Assert.Equal("", Shown())
        ' An empty result still shows one page, with both turn buttons disabled.
        Assert.Equal("Page 001 of 001|", Labels())
    End Sub

    ''' <summary>Search for Images, choosing the gender and OK, or Cancel when vstrSex is Nothing.</summary>
    Private Sub Search(ByVal vstrSex As String)
        ' The cast assumes the search window is the only one that opens. Any other window would
        ' throw here.
        Using lobjDialogs As New Dialogs(Function(f)
                                             Dim lfrmSearch As dlgInfoBookScarpSearch_DD = CType(f, dlgInfoBookScarpSearch_DD)
                                             ' Returning False makes Dialogs close the window
                                             ' unanswered, which acts as Cancel.
                                             If vstrSex Is Nothing Then Return False
                                             lfrmSearch.ctlWLS_Sex.Text = vstrSex
                                             lfrmSearch.ctlOK.PerformClick()
                                             Return True
                                         End Function)
            mfrmAlbum.ctlBTN_Search.PerformClick()
            ' Exactly one window, the search, must have opened.
            Assert.Equal({"dlgInfoBookScarpSearch_DD: Images to Search  for ..."}, lobjDialogs.Shown)
        End Using
    End Sub

    <Fact>
    Public Sub PrintPreviewsTheMatchingImagesTwelveToAPage()
        ' 13 images at twelve to a page make 2 pages.
        For lintEntry As Integer = 1 To 13
            AlbumSearchTests.Entry(1, lintEntry, "2024-10-01", "D,1.5")
        Next
        Start()
        Dim lstrPage As String = Nothing
        Using lobjDialogs As New Dialogs(Function(f)
                                             Dim lfrmViewer As BS_CO_Standard.dlgReportViewer = CType(f, BS_CO_Standard.dlgReportViewer)
                                             ' The loop pumps messages for up to 20 seconds while
                                             ' the viewer renders and fills its page label.
                                             Dim ldatEnd As Date = Date.Now.AddSeconds(20)
                                             Do While lfrmViewer.ctlPage.Text = "" AndAlso Date.Now < ldatEnd
                                                 Application.DoEvents()
                                             Loop
                                             lstrPage = lfrmViewer.ctlPage.Text
                                             ' Returning False makes Dialogs close the viewer once
                                             ' its label has been read.
                                             Return False
                                         End Function)
            mfrmAlbum.ctlBTN_Print.PerformClick()
            Assert.Equal({"dlgReportViewer: Print Preview"}, lobjDialogs.Shown)
        End Using
        Assert.Equal("Page 1 of 2", lstrPage)
    End Sub

    <Fact>
    Public Sub DoubleClickOpensTheEntryOnTheImageClicked()
        AlbumSearchTests.Entry(1, 1, "2024-10-01", "D,1.5")
        ' Entry 1 has one image and entry 2 has three, so the boxes read E1I1, E2I1, E2I2, E2I3.
        AlbumSearchTests.Entry(1, 2, "2024-10-02", "D,1.5", "B,3.5,150", "F,0.5")
        Start()
        Dim lstrSeen As String = Nothing
        Using lobjDialogs As New Dialogs(Function(f)
                                             Dim lfrmEntry As BS_CO_Wildlife_Deer.dlgEntryDeerObservation = CType(f, BS_CO_Wildlife_Deer.dlgEntryDeerObservation)
                                             lstrSeen = String.Join("|", lfrmEntry.ctlImageViewer.Title, lfrmEntry.ctlImageIndicator.Text, lfrmEntry.ctlGender.Text, lfrmEntry.ctlAntlerScore.Text)
                                             Return False
                                         End Function)
            ' Index 2 is the third box, E2I2, which is the buck with score 150.
            Dim lobjBox As BS_CTRL_Base.PictureBox = mfrmAlbum.Controls.OfType(Of BS_CTRL_Base.PictureBox).ElementAt(2)
            ' OnDoubleClick is protected, so it is called through reflection to raise the box's
            ' DoubleClick event.
            GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lobjBox, {EventArgs.Empty})
            Assert.Single(lobjDialogs.Shown)
        End Using
        ' The entry opens on the clicked image, the second of entry 2's three, with its gender and
        ' antler score filled in.
        Assert.Equal("E2I2|Image 2 of 3|Buck|150", lstrSeen)
    End Sub
End Class
