''' <summary>
''' Program > Load Images from Camera > Deer Observations: the image bulk loader on journal "Home"
''' (1), with a property of its own and one of journal 0, and photos the tests write into
''' DirLocal\Camera.
''' </summary>
Public Class ImageLoaderTests
    Inherits MainWindowTests

    ''' <summary>
    ''' Every test writes its photos here; the constructor empties the folder first.
    ''' </summary>
    Private ReadOnly mstrFolder As String = IO.Path.Combine(Install.DirLocal, "Camera")

    Public Sub New()
        MyBase.New(2000)
        ' Property 1 exists twice, as Home Woods in journal 1 and Shared Farm in journal 0, so a
        ' property is told apart by its journal too. Not Listed belongs to journal 2, and each
        ' location names its property by both ids.
        Install.Execute("INSERT INTO APP_JOURNAL (JOURNAL_ID, NAME_OF_JOURNAL, TYPEJOURNAL_ID) VALUES (1, 'Home', 1), (2, 'Other', 1); " & _
            "INSERT INTO DIR_PROPERTY (JOURNAL_ID, PROPERTY_ID, PROPERTY_NAME) VALUES (1, 1, 'Home Woods'), (0, 1, 'Shared Farm'), (2, 2, 'Not Listed'); " & _
            "INSERT INTO DIR_LOCATION (JOURNAL_ID, LOCATION_ID, LOCATION_NAME, PROPERTY_ID, PROPERTY_JOURNAL_ID) VALUES (1, 1, 'North Stand', 1, 1), (0, 2, 'Creek', 1, 0)")
        ' xUnit builds a new instance for each test, so every test starts with an empty camera
        ' folder.
        If IO.Directory.Exists(mstrFolder) Then IO.Directory.Delete(mstrFolder, True)
        IO.Directory.CreateDirectory(mstrFolder)
    End Sub

    ''' <summary>
    ''' A JPEG whose APP1 Exif segment holds DateTimeOriginal (0x9003, in the Exif IFD) and DateTime
    ''' (0x132, in IFD0) when given ("yyyy:MM:dd HH:mm:ss").
    ''' </summary>
    Friend Shared Sub WriteJpeg(ByVal vstrFile As String, ByVal vstrDTOrig As String, Optional ByVal vstrDateTime As String = Nothing)
        ' A plain 64 by 48 JPEG, into which the Exif segment built below is spliced.
        Dim lobjJpeg As New IO.MemoryStream
        Using lobjBitmap As New Bitmap(64, 48)
            Using lobjGraphics As Graphics = Graphics.FromImage(lobjBitmap)
                lobjGraphics.Clear(Color.OliveDrab)
            End Using
            lobjBitmap.Save(lobjJpeg, Imaging.ImageFormat.Jpeg)
        End Using
        ' One IFD0 entry per given date: DateTime directly, and DateTimeOriginal through an Exif
        ' IFD pointer. With neither date, IFD0 has no entries and the file carries no date.
        Dim lintTags As Integer = If(vstrDTOrig Is Nothing, 0, 1) + If(vstrDateTime Is Nothing, 0, 1)
        ' Offsets count from the start of the TIFF data: 8 header bytes, then IFD0's 2-byte count,
        ' 12 bytes per entry and a 4-byte next-IFD link. With both dates that is 8 + 2 + 24 + 4 =
        ' 38.
        Dim lintExifIFD As Integer = 8 + 2 + 12 * lintTags + 4
        ' The Exif IFD holds one entry, 2 + 12 + 4 = 18 bytes. With both dates the strings
        ' therefore start at 38 + 18 = 56; with DateTime only they start at 26, right after IFD0.
        Dim lintData As Integer = lintExifIFD + If(vstrDTOrig Is Nothing, 0, 18)
        Dim lobjTiff As New IO.MemoryStream
        Dim lobjWriter As New IO.BinaryWriter(lobjTiff)
        ' IFD0 follows directly after this 8-byte header, which is why lintExifIFD counts from 8.
        lobjWriter.Write(New Byte() {&H49, &H49, &H2A, 0, 8, 0, 0, 0})
        lobjWriter.Write(CUShort(lintTags))
        ' Entries go in ascending tag order, so 0x132 is written before the 0x8769 pointer.
        If vstrDateTime IsNot Nothing Then
            lobjWriter.Write(New UShort() {&H132, 2}.SelectMany(AddressOf BitConverter.GetBytes).ToArray)
            ' Count 20 is the 19 characters of yyyy:MM:dd HH:mm:ss plus the terminating NUL. That
            ' is too long to fit in the entry, so an offset follows.
            lobjWriter.Write(20)
            ' When both dates are present, DateTime's string comes after DateTimeOriginal's: 56 +
            ' 20 = 76.
            lobjWriter.Write(lintData + If(vstrDTOrig Is Nothing, 0, 20))
        End If
        If vstrDTOrig IsNot Nothing Then
            ' This is the Exif IFD pointer: type 4 (LONG), count 1, and a value that is the Exif
            ' IFD's offset.
            lobjWriter.Write(New UShort() {&H8769, 4}.SelectMany(AddressOf BitConverter.GetBytes).ToArray)
            lobjWriter.Write(1)
            lobjWriter.Write(lintExifIFD)
        End If
        ' A zero next-IFD link ends IFD0.
        lobjWriter.Write(0)
        If vstrDTOrig IsNot Nothing Then
            ' The Exif IFD: an entry count of 1, then the DateTimeOriginal tag with ASCII type 2.
            lobjWriter.Write(New UShort() {1, &H9003, 2}.SelectMany(AddressOf BitConverter.GetBytes).ToArray)
            lobjWriter.Write(20)
            lobjWriter.Write(lintData)
            ' A zero link ends the Exif IFD.
            lobjWriter.Write(0)
        End If
        ' The strings are written in the same order as their offsets: DateTimeOriginal at
        ' lintData, then DateTime.
        For Each lstrDate As String In New String() {vstrDTOrig, vstrDateTime}
            If lstrDate IsNot Nothing Then lobjWriter.Write(Text.Encoding.ASCII.GetBytes(lstrDate & ChrW(0)))
        Next
        ' The APP1 marker is followed by a big-endian length. That length counts its own 2 bytes
        ' and the 6-byte Exif header as well as the TIFF data, hence the 8 +.
        Dim lobjSegment As New List(Of Byte)({&HFF, &HE1, CByte((8 + lobjTiff.Length) \ 256), CByte((8 + lobjTiff.Length) Mod 256)})
        lobjSegment.AddRange(Text.Encoding.ASCII.GetBytes("Exif" & ChrW(0) & ChrW(0)))
        lobjSegment.AddRange(lobjTiff.ToArray)
        Dim labytJpeg() As Byte = lobjJpeg.ToArray
        ' The segment is inserted after the first two bytes, the JPEG start-of-image marker, ahead
        ' of the encoder's own segments.
        IO.File.WriteAllBytes(vstrFile, labytJpeg.Take(2).Concat(lobjSegment).Concat(labytJpeg.Skip(2)).ToArray)
    End Sub

    ''' <summary>
    ''' Photos in the camera folder: the loader takes the files in name order, so the i-th file
    ''' gets the i-th date taken. Returns the files in that order.
    ''' </summary>
    Private Function Photos(ByVal ParamArray vastrDates() As String) As String()
        ' Empty placeholders are written first, so the sorted listing below fixes which file gets
        ' which date. Names keep numeric order only up to nine photos.
        For lintIndex As Integer = 1 To vastrDates.Length
            IO.File.WriteAllBytes(IO.Path.Combine(mstrFolder, "IMG_000" & lintIndex & ".JPG"), New Byte() {})
        Next
        Dim lastrFiles() As String = IO.Directory.GetFiles(mstrFolder)
        Array.Sort(lastrFiles)
        For lintIndex As Integer = 0 To vastrDates.Length - 1
            ' A Nothing date writes a JPEG with no date tags.
            WriteJpeg(lastrFiles(lintIndex), vastrDates(lintIndex))
        Next
        Return lastrFiles
    End Function

    Private Shared Function Find(Of T As Control)(ByVal vfrmForm As Form, ByVal vstrName As String) As T
        ' The search covers nested controls too; a name that matches nothing throws on (0) of the
        ' empty result.
        Return CType(vfrmForm.Controls.Find(vstrName, True)(0), T)
    End Function

    ''' <summary>Clicks a button of the loader; returns the windows that opened.</summary>
    Private Shared Function Click(ByVal vfrmLoader As Form, ByVal vstrButton As String, Optional ByVal vobjAnswer As Func(Of Form, Boolean) = Nothing) As List(Of String)
        ' The windows the click opens are read back from the Dialogs scope as type and title
        ' strings. vobjAnswer, if given, is handed to that scope.
        Using lobjDialogs As New Dialogs(vobjAnswer)
            Find(Of Button)(vfrmLoader, vstrButton).PerformClick()
            Return lobjDialogs.Shown
        End Using
    End Function

    ''' <summary>
    ''' Sex is matched exactly, so an empty or unknown text leaves SelectedIndex at -1. Antler
    ''' defaults to empty for entries without a score.
    ''' </summary>
    Private Shared Sub Enter(ByVal vfrmLoader As dlgImageBulkLoader, ByVal vstrCount As String, ByVal vstrSex As String, ByVal vstrAge As String, Optional ByVal vstrAntler As String = "")
        vfrmLoader.ctlNumberObserved.Text = vstrCount
        vfrmLoader.ctlSex.SelectedIndex = vfrmLoader.ctlSex.FindStringExact(vstrSex)
        vfrmLoader.ctlAge.Text = vstrAge
        vfrmLoader.ctlAntler_BooneCrokett.Text = vstrAntler
    End Sub

    ''' <summary>
    ''' Opens the loader from the menu and runs vobjSteps in it (the folder dialog answered with
    ''' OK for the folder its SelectedPath names, Open Journal with "Home"); returns the windows that
    ''' opened.
    ''' </summary>
    Private Function Loader(ByVal vobjSteps As Action(Of dlgImageBulkLoader), Optional ByVal vobjAnswer As Func(Of Form, Boolean) = Nothing) As List(Of String)
        ' The steps run from the loader's message queue, so an exception there cannot reach the
        ' test directly; it is kept here and rethrown after the menu click returns.
        Dim lobjFailure As Exception = Nothing
        Using lobjDialogs As New Dialogs(Function(f)
                                             If TypeOf f Is dlgImageBulkLoader Then
                                                 ' BeginInvoke queues the steps to run once the
                                                 ' loader is up, rather than inside this answer
                                                 ' before the form is shown.
                                                 f.BeginInvoke(New Action(Sub()
                                                                              Try
                                                                                  vobjSteps(CType(f, dlgImageBulkLoader))
                                                                              Catch lobjException As Exception
                                                                                  lobjFailure = lobjException
                                                                                  ' Closing the loader lets the menu click below
                                                                                  ' return, so the kept failure can be rethrown.
                                                                                  f.Close()
                                                                              End Try
                                                                          End Sub))
                                             ElseIf TypeOf f Is dlgJournalOpen Then
                                                 Dim lfrmOpen As dlgJournalOpen = CType(f, dlgJournalOpen)
                                                 ' Selects Home, journal 1; First throws if the list
                                                 ' lacks it. OK is clicked through the queue so the
                                                 ' dialog is up before it closes.
                                                 lfrmOpen.ctlJournals.Items.Cast(Of ListViewItem).First(Function(o) o.Text = "Home").Selected = True
                                                 lfrmOpen.BeginInvoke(New Action(AddressOf lfrmOpen.ctlOK.PerformClick))
                                             ElseIf f.Text = "Browse For Folder" Then
                                                 ' Setting DialogResult closes the folder browser
                                                 ' with OK; the path it hands back is whatever the
                                                 ' steps put in SelectedPath.
                                                 f.DialogResult = DialogResult.OK
                                             Else
                                                 ' Any other window goes to the caller's answer, and
                                                 ' gets False when there is none.
                                                 Return vobjAnswer IsNot Nothing AndAlso vobjAnswer(f)
                                             End If
                                             Return True
                                         End Function)
            Item("&Program", "&Load Images from Camera", "&Deer Observations").PerformClick()
            ' The full exception text, stack included, goes into the message so the failing step
            ' can be found.
            If lobjFailure IsNot Nothing Then Throw New Exception("In the loader: " & lobjFailure.ToString)
            Return lobjDialogs.Shown
        End Using
    End Function

    ''' <summary>The choices of an earlier session in the user's profile, and the loader restoring them, shown and set.</summary>
    Private Function Restored() As dlgImageBulkLoader
        ' The profile is a file named after the Windows user under Profiles, holding the settings
        ' in the deer observation loader's section.
        IO.Directory.CreateDirectory(IO.Path.Combine(Install.DirLocal, "Profiles"))
        IO.File.WriteAllLines(IO.Path.Combine(Install.DirLocal, "Profiles", Environment.UserName & ".config"), New String() { _
            "[appSettings//journal//imageloader//deerobservations]", "last image dir selected=" & mstrFolder, "last journal selected=1", _
            "last journal selected name=Home", "last property selected=1", "last property journal selected=1", "last location selected=1"})
        Dim lfrmLoader As New dlgImageBulkLoader
        ' Show rather than ShowDialog, so the test keeps control and drives the form directly.
        lfrmLoader.Show()
        ' No message means the folder, journal, property and location were all restored from the
        ' profile.
        Assert.Empty(Click(lfrmLoader, "ctlSetInformation"))
        Return lfrmLoader
    End Function

    Private Shared Function Rows(ByVal vstrSQL As String) As String
        ' The inner query must name its one column R; its rows are joined with semicolons in the
        ' order the query returns them.
        Return CStr(Install.Scalar("SELECT GROUP_CONCAT(R, ';') FROM (" & vstrSQL & ")"))
    End Function

    <Fact>
    Public Sub ThreePhotosAreSavedUnderTheirDatesAndTheChoicesComeBackNextTime()
        ' Two photos fall on 5 October and one on the 6th, so the loader makes two journal
        ' entries.
        Dim lastrFiles() As String = Photos("2021:10:05 07:15:00", "2021:10:05 18:40:00", "2021:10:06 06:05:00")
        Dim lobjSeen As New List(Of String)
        Dim lobjShown As List(Of String) = Loader(Sub(l)
                                                      l.ctlFolderBrowserDialog.SelectedPath = mstrFolder
                                                      Find(Of Button)(l, "ctlBtn_DirImages").PerformClick()
                                                      ' Read right after the folder is chosen: Image 1 of
                                                      ' 3.
                                                      lobjSeen.Add(l.ctlImageIndicator.Text)
                                                      Find(Of Button)(l, "ctlBtn_SelectJournal").PerformClick()
                                                      With l.ctlPropertyAndLocation
                                                          ' The property list has an empty first item, then
                                                          ' Home Woods of journal 1 and Shared Farm of journal
                                                          ' 0; Not Listed of journal 2 is absent.
                                                          lobjSeen.Add(String.Join(",", .ctlProperty.Items.Cast(Of DataRowView).Select(Function(o) o("ItemData"))))
                                                          .ctlProperty.SelectedIndex = .ctlProperty.FindStringExact("Home Woods")
                                                          .ctlLocation.SelectedIndex = .ctlLocation.FindStringExact("North Stand")
                                                      End With
                                                      Find(Of Button)(l, "ctlSetInformation").PerformClick()
                                                      ' Each ctlEnterDone saves the current photo and
                                                      ' moves to the next one, so after two saves the
                                                      ' indicator reads Image 3 of 3.
                                                      Enter(l, "2", "Bucks", "2.5", "120")
                                                      l.ctlEnterDone.PerformClick()
                                                      Enter(l, "3", "Does", "3.5")
                                                      l.ctlEnterDone.PerformClick()
                                                      lobjSeen.Add(l.ctlImageIndicator.Text)
                                                      Enter(l, "1", "Quality Bucks", "4.5", "150")
                                                      l.ctlEnterDone.PerformClick()
                                                      l.ctlClose.PerformClick()
                                                  End Sub)
        ' No message box opened: only the loader, the folder browser and the journal picker.
        Assert.Equal({"dlgImageBulkLoader: Image Quick Loader - Deer Observations", "DialogForm: Browse For Folder", "dlgJournalOpen: Open Journal ..."}, lobjShown)
        Assert.Equal({"Image 1 of 3", ",Home Woods,Shared Farm", "Image 3 of 3"}, lobjSeen)
        Assert.Equal("JOURNAL:1", Journals())

        ' Times are compared in the current culture's short time format.
        Dim lastrTimes() As String = {New Date(2021, 10, 5, 7, 15, 0), New Date(2021, 10, 5, 18, 40, 0), New Date(2021, 10, 6, 6, 5, 0)}.Select(Function(o) o.ToShortTimeString).ToArray
        ' There is one entry per day: entry 1 for 2021-10-05 and entry 2 for 2021-10-06, both of
        ' type 4.
        Assert.Equal("1|2021-10-05|AutoLoaded Whitetail Observation|4;2|2021-10-06|AutoLoaded Whitetail Observation|4", Rows("SELECT ENTRY_ID || '|' || ENTRY_DATE || '|' || ENTRY_DESC || '|' || TYPEENTRY_ID R FROM APP_ENTRY_JOURNAL WHERE JOURNAL_ID = 1 ORDER BY ENTRY_ID"))
        ' Each entry's deer row carries location 1 and property 1 of journal 1, the North Stand
        ' and Home Woods chosen in the steps.
        Assert.Equal("1|2|1|1|1;2|2|1|1|1", Rows("SELECT ENTRY_ID || '|' || ENTRY_TYPEDEER_ID || '|' || LOCATION_ID || '|' || PROPERTY_ID || '|' || PROPERTY_JOURNAL_ID R FROM APP_ENTRY_WILDLIFE_DEER WHERE JOURNAL_ID = 1 ORDER BY ENTRY_ID"))
        ' Images are numbered within their entry: the first two photos are images 1 and 2 of entry
        ' 1, and the third is image 1 of entry 2. Only rows with a non-empty stored original
        ' count.
        Assert.Equal(String.Format("1|1|{0}|{3};1|2|{1}|{4};2|1|{2}|{5}", IO.Path.GetFileName(lastrFiles(0)), IO.Path.GetFileName(lastrFiles(1)), IO.Path.GetFileName(lastrFiles(2)), lastrTimes(0), lastrTimes(1), lastrTimes(2)), _
            Rows("SELECT ENTRY_ID || '|' || IMAGE_ID || '|' || ORIG_FILENAME || '|' || TIME_OF_DAY R FROM APP_ENTRY_JOURNAL_IMAGES i WHERE JOURNAL_ID = 1 AND ORIG_DIRECTORY = '" & mstrFolder & "' " & _
                 "AND EXISTS (SELECT 1 FROM APP_ENTRY_JOURNAL_IMAGES_ORIGINAL WHERE IMAGE_ID = i.IMAGE_ORIGINAL AND LENGTH(IMAGE_ORIGINAL) > 0) ORDER BY ENTRY_ID, IMAGE_ID"))
        ' Bucks and Quality Bucks both store gender B, and Does store D.
        Assert.Equal("1|1|B|2.5;1|2|D|3.5;2|1|B|4.5", Rows("SELECT ENTRY_ID || '|' || IMAGE_ID || '|' || GENDER || '|' || ESTIMATED_AGE R FROM APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS WHERE JOURNAL_ID = 1 ORDER BY ENTRY_ID, IMAGE_ID"))
        ' Only the two buck observations with antler scores have a row here; the does' image 2 of
        ' entry 1 has none.
        Assert.Equal("1|1|120;2|1|150", Rows("SELECT ENTRY_ID || '|' || IMAGE_ID || '|' || ANTLER_BC_UNOFFICIAL R FROM APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_MI_BUCK WHERE JOURNAL_ID = 1 ORDER BY ENTRY_ID"))
        Assert.Equal(String.Format("1|1|Bucks|2.5|2|{0};1|2|Does|3.5|3|{1};2|1|Quality Bucks|4.5|1|{2}", lastrTimes(0), lastrTimes(1), lastrTimes(2)), _
            Rows("SELECT ENTRY_ID || '|' || TOTAL_ID || '|' || GENDER || '|' || AGE || '|' || NUMBER_OBSERVED || '|' || TIME_OBSERVED R FROM APP_ENTRY_WILDLIFE_DEER__TOTALS WHERE JOURNAL_ID = 1 ORDER BY ENTRY_ID, TOTAL_ID"))
        Using lobjThumbnail As Image = Image.FromStream(New IO.MemoryStream(CType(Install.Scalar("SELECT t.IMAGE_THUMBNAIL FROM APP_ENTRY_JOURNAL_IMAGES_THUMBNAIL t JOIN APP_ENTRY_JOURNAL_IMAGES i ON t.IMAGE_ID = i.IMAGE_THUMBNAIL WHERE i.ENTRY_ID = 2"), Byte())))
            ' The thumbnail of entry 2 is 100 by 100, although the photo is 64 by 48.
            Assert.Equal(New Size(100, 100), lobjThumbnail.Size)
        End Using

        ' A new loader reads back what the first session stored: the folder, the journal name,
        ' image 1 again, and property journal, property and location ids 1:1:1.
        Using lfrmNext As New dlgImageBulkLoader
            Assert.Equal({mstrFolder, "Home", "Image 1 of 3", "1:1:1"}, {Find(Of TextBox)(lfrmNext, "ctlDir_Images").Text, Find(Of TextBox)(lfrmNext, "ctlJournal").Text, lfrmNext.ctlImageIndicator.Text, _
                String.Join(":", lfrmNext.ctlPropertyAndLocation.mobjPROPERTY_JOURNAL_ID, lfrmNext.ctlPropertyAndLocation.mobjPROPERTY_ID, lfrmNext.ctlPropertyAndLocation.mobjLOCATION_ID)})
            Assert.Equal("North Stand", lfrmNext.ctlPropertyAndLocation.ctlLocation.Text)
        End Using
    End Sub
    ''' <summary>
    ''' LinkLabel has no PerformClick, so the protected OnClick is invoked to raise its Click event.
    ''' </summary>
    Private Shared Sub ClickLink(ByVal vfrmLoader As Form, ByVal vstrLink As String)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Find(Of LinkLabel)(vfrmLoader, vstrLink), {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub TheFolderIsShownImageByImageAndSetInformationSaysWhatIsMissing()
        ' Two photos plus a text file make three files, and the text file sorts last.
        Photos("2021:10:05 07:15:00", "2021:10:05 08:00:00")
        IO.File.WriteAllText(IO.Path.Combine(mstrFolder, "notes.txt"), "not a photo")
        Dim lastrFiles() As String = IO.Directory.GetFiles(mstrFolder)
        Array.Sort(lastrFiles)
        Dim lobjSeen As New List(Of String)
        Dim lobjExpected As New List(Of String)
        Dim lobjShown As List(Of String) = Loader(Sub(l)
                                                      ' Before a folder is set, Set Information refuses
                                                      ' with the directory message asserted below.
                                                      Find(Of Button)(l, "ctlSetInformation").PerformClick()
                                                      l.ctlFolderBrowserDialog.SelectedPath = mstrFolder
                                                      Find(Of Button)(l, "ctlBtn_DirImages").PerformClick()
                                                      ' The empty name reads the starting position; then
                                                      ' last, previous, first and next give images 1, 3,
                                                      ' 2, 1, 2.
                                                      For Each lstrLink As String In New String() {"", "ctlGotoImageLast", "ctlGotoImagePrevious", "ctlGotoImageFirst", "ctlGotoImageNext"}
                                                          If lstrLink.Length > 0 Then ClickLink(l, lstrLink)
                                                          ' The indicator counts the text file too. The
                                                          ' expected line derives, from the file name at the
                                                          ' current index, whether a JPEG is displayed.
                                                          lobjSeen.Add(l.ctlImageIndicator.Text & " " & l.ctlImageDisplay.Image.RawFormat.Equals(Imaging.ImageFormat.Jpeg))
                                                          lobjExpected.Add("Image " & l.mintIMAGE_INDEX + 1 & " of 3 " & Not lastrFiles(l.mintIMAGE_INDEX).EndsWith(".txt"))
                                                      Next
                                                      Find(Of Button)(l, "ctlBtn_SelectJournal").PerformClick()
                                                      ' Shared Farm is property 1 of journal 0, whose only
                                                      ' location is Creek.
                                                      l.ctlPropertyAndLocation.ctlProperty.SelectedIndex = l.ctlPropertyAndLocation.ctlProperty.FindStringExact("Shared Farm")
                                                      ' With no location chosen yet, Set Information
                                                      ' refuses and the image panel stays disabled.
                                                      Find(Of Button)(l, "ctlSetInformation").PerformClick()
                                                      lobjSeen.Add(String.Join(",", l.ctlPropertyAndLocation.ctlLocation.Items.Cast(Of DataRowView).Select(Function(o) o("ItemData"))) & " " & l.ctlImageInfo.Enabled)
                                                      ' Index 1 skips the empty first item to Creek.
                                                      l.ctlPropertyAndLocation.ctlLocation.SelectedIndex = 1
                                                      Find(Of Button)(l, "ctlSetInformation").PerformClick()
                                                      ' With everything set, the image panel is enabled
                                                      ' and the folder and property panels are disabled.
                                                      lobjSeen.Add(String.Join(" ", l.ctlImageInfo.Enabled, l.ctlImageDirInfo.Enabled, l.ctlPropertyInfo.Enabled))
                                                      l.Close()
                                                  End Sub)
        lobjExpected.AddRange({",Creek False", "True False False"})
        Assert.Equal(lobjExpected, lobjSeen)
        Assert.Equal({"Image 1 of 3", "Image 3 of 3", "Image 2 of 3", "Image 1 of 3", "Image 2 of 3"}, lobjSeen.Take(5).Select(Function(o) o.Substring(0, 12)))
        Assert.Equal({"dlgImageBulkLoader: Image Quick Loader - Deer Observations", "MessageBoxForm: You must first specify the directory the images are in.", _
                      "DialogForm: Browse For Folder", "dlgJournalOpen: Open Journal ...", _
                      "MessageBoxForm: You must first specify the Journal, Property, and Location Information."}, lobjShown)
        ' Closed from its title bar, the loader opens no journal.
        Assert.Equal("", Journals())
    End Sub

    <Fact>
    Public Sub ASaveIsRefusedWithoutCountSexOrAgeAndForAFawnOlderThanOne()
        ' With one photo, a refused save leaves the indicator at Image 1 of 1.
        Photos("2021:10:05 07:15:00")
        Using lfrmLoader As dlgImageBulkLoader = Restored()
            Dim lobjShown As New List(Of String)
            ' Four entries, each missing the count, the sex or the age, or giving a fawn an age of
            ' 1.5. Each is refused with its own message, in that order.
            For Each lastrEntry As String() In New String()() {New String() {"", "Bucks", "2.5"}, New String() {"2", "", "2.5"}, New String() {"2", "Bucks", ""}, New String() {"2", "Fawns", "1.5"}}
                Enter(lfrmLoader, lastrEntry(0), lastrEntry(1), lastrEntry(2))
                lobjShown.AddRange(Click(lfrmLoader, "ctlEnterDone"))
            Next
            Assert.Equal({"MessageBoxForm: The total number of deer sighted must be entered.", "MessageBoxForm: The gender of the deer sighted must be entered.", _
                          "MessageBoxForm: The age of the deer sighted must be entered.", "MessageBoxForm: The age of a fawn can not be more than 1 year."}, lobjShown)
            Assert.Equal("Image 1 of 1", lfrmLoader.ctlImageIndicator.Text)
        End Using
        ' None of the refused saves wrote an entry, image or total row.
        Assert.Equal(0L, Install.Scalar("SELECT (SELECT COUNT(*) FROM APP_ENTRY_JOURNAL) + (SELECT COUNT(*) FROM APP_ENTRY_JOURNAL_IMAGES) + (SELECT COUNT(*) FROM APP_ENTRY_WILDLIFE_DEER__TOTALS)"))
    End Sub

    <Fact>
    Public Sub AFailedSaveRollsItsRowsBackAndLeavesTheEntryAsItWas()
        Photos("2021:10:05 07:15:00", "2021:10:05 08:00:00")
        Const lstrCounts As String = "SELECT (SELECT COUNT(*) FROM APP_ENTRY_JOURNAL) || (SELECT COUNT(*) FROM APP_ENTRY_WILDLIFE_DEER) || (SELECT COUNT(*) FROM APP_ENTRY_JOURNAL_IMAGES) || (SELECT COUNT(*) FROM APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS)"
        Dim lobjSeen As New List(Of String)
        Using lfrmLoader As dlgImageBulkLoader = Restored()
            ' A save that fails after its entry row was written, then a refused one and a failing
            ' one of a photo of the same day: each leaves the rows and the entry it found.
            For Each lstrStep As String In New String() {"away|ctlEnterNew|2", "back|ctlEnterNew|2", "|ctlEnterDone|", "away|ctlEnterDone|3", "back|ctlEnterDone|3"}
                ' Each step says whether to hide or restore the totals table, which button to
                ' click and what count to enter.
                Dim lastrStep() As String = lstrStep.Split("|"c)
                ' Renaming the totals table makes the save fail partway, after its entry row was
                ' written.
                If lastrStep(0) = "away" Then Install.Execute("ALTER TABLE APP_ENTRY_WILDLIFE_DEER__TOTALS RENAME TO TOTALS_AWAY")
                If lastrStep(0) = "back" Then Install.Execute("ALTER TABLE TOTALS_AWAY RENAME TO APP_ENTRY_WILDLIFE_DEER__TOTALS")
                Enter(lfrmLoader, lastrStep(2), "Does", "2.5")
                ' Records the first line of each message, then the indicator, then the four table
                ' counts joined as digits, so 1111 means one row in each table.
                lobjSeen.Add(String.Join(" ", Click(lfrmLoader, lastrStep(1)).Select(Function(o) o.Split(ChrW(10))(0))) & "|" & lfrmLoader.ctlImageIndicator.Text & "|" & CStr(Install.Scalar(lstrCounts)))
            Next
        End Using
        ' The failing saves leave 0000 and 1111 unchanged, so their rows were rolled back.
        ' ctlEnterNew keeps image 1 shown, and only the last save moves to image 2, adding an
        ' image and an observation to the same entry: 1122.
        Assert.Equal({"MessageBoxForm: An error occurred:|Image 1 of 2|0000", "|Image 1 of 2|1111", "MessageBoxForm: The total number of deer sighted must be entered.|Image 1 of 2|1111", _
                      "MessageBoxForm: An error occurred:|Image 1 of 2|1111", "|Image 2 of 2|1122"}, lobjSeen)
    End Sub

    <Fact>
    Public Sub ChoosingATrackingNumberFillsInThatDeersEarlierAgeSexAndAntlerScore()
        Photos("2021:10:05 07:15:00")
        ' Buck 7 of journal 0 and Doe 3 of journal 1 share TRACKINGNO_ID 1, Turkey 1 has type 3
        ' and Other 1 is in journal 2. The earlier observation of entry 9 points at id 1 of
        ' journal 0, which is Buck 7.
        Install.Execute("INSERT INTO DIR_TRACKING_NOS (JOURNAL_ID, TRACKINGNO_ID, TRACKING_NO, TYPETRACKINGNO_ID) VALUES (0, 1, 'Buck 7', 2), (1, 1, 'Doe 3', 2), (1, 2, 'Turkey 1', 3), (2, 3, 'Other 1', 2); " & _
            "INSERT INTO APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS (ENTRY_ID, IMAGE_ID, JOURNAL_ID, GENDER, ESTIMATED_AGE, TRACKINGNO_ID, TRACKINGNO_JOURNAL_ID) VALUES (9, 1, 1, 'B', 3.5, 1, 0); " & _
            "INSERT INTO APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_MI_BUCK (ENTRY_ID, IMAGE_ID, JOURNAL_ID, ANTLER_BC_UNOFFICIAL) VALUES (9, 1, 1, 140)")
        Using lfrmLoader As dlgImageBulkLoader = Restored()
            Dim lctlNumber As ComboBox = lfrmLoader.ctlTrackingNo.ctlTrackingNo
            ' Only the type 2 tracking numbers of journals 0 and 1 are listed, after an empty
            ' item.
            Assert.Equal(",Buck 7,Doe 3", String.Join(",", lctlNumber.Items.Cast(Of DataRowView).Select(Function(o) o("ItemData"))))
            lctlNumber.SelectedIndex = lctlNumber.FindStringExact("Buck 7")
            ' Picking Buck 7 fills in the earlier observation's B, 3.5 and score 140.
            Assert.Equal({"Bucks", "3.5", "140"}, {lfrmLoader.ctlSex.Text, lfrmLoader.ctlAge.Text, lfrmLoader.ctlAntler_BooneCrokett.Text})
            lfrmLoader.ctlNumberObserved.Text = "1"
            Assert.Empty(Click(lfrmLoader, "ctlEnterDone"))
            ' After the save the tracking number is cleared for the next photo.
            Assert.Equal("", lctlNumber.Text)
        End Using
        ' The new observation, entry 1, keeps both ids of the tracking number and the filled-in
        ' score.
        Assert.Equal("B|3.5|1|0|140", Rows("SELECT o.GENDER || '|' || o.ESTIMATED_AGE || '|' || o.TRACKINGNO_ID || '|' || o.TRACKINGNO_JOURNAL_ID || '|' || b.ANTLER_BC_UNOFFICIAL R " & _
            "FROM APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS o JOIN APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_MI_BUCK b ON b.ENTRY_ID = o.ENTRY_ID AND b.IMAGE_ID = o.IMAGE_ID WHERE o.ENTRY_ID = 1"))
    End Sub

    <Fact>
    Public Sub APhotoWithoutDateTakenIsDatedByItsDateTimeTagOrElseByItsFile()
        ' Both photos start without any date tag; the first then gets only DateTime.
        Dim lastrFiles() As String = Photos(Nothing, Nothing)
        WriteJpeg(lastrFiles(0), Nothing, "2020:11:20 16:30:00")
        ' The creation time is read before the loader opens the file.
        Dim ldatFile As Date = New IO.FileInfo(lastrFiles(1)).CreationTime
        Using lfrmLoader As dlgImageBulkLoader = Restored()
            For lintPhoto As Integer = 1 To 2
                Enter(lfrmLoader, "1", "Does", "2.5")
                Assert.Empty(Click(lfrmLoader, "ctlEnterDone"))
            Next
        End Using
        ' The first photo's date and time come from its DateTime tag, and the second's from its
        ' file's creation time.
        Assert.Equal("2020-11-20|" & New Date(2020, 11, 20, 16, 30, 0).ToShortTimeString & ";" & ldatFile.ToString("yyyy-MM-dd") & "|" & ldatFile.ToShortTimeString, _
            Rows("SELECT e.ENTRY_DATE || '|' || i.TIME_OF_DAY R FROM APP_ENTRY_JOURNAL e JOIN APP_ENTRY_JOURNAL_IMAGES i ON i.ENTRY_ID = e.ENTRY_ID ORDER BY e.ENTRY_ID"))
    End Sub

    <Fact>
    Public Sub ThePictureDialogsSetSexAgeAndAntlerScoreAndClosingOneChangesNothing()
        Photos("2021:10:05 07:15:00")
        Dim lobjButtons As New List(Of String)
        ' Builds an answer that records a picture dialog's button captions, then clicks the named
        ' button; given Nothing, it returns False without clicking.
        Dim lobjChoose As Func(Of String, Func(Of Form, Boolean)) = Function(vstrValue) Function(f)
                                                                                            lobjButtons.Add(String.Join(",", f.Controls.OfType(Of Button).Select(Function(o) o.Text)))
                                                                                            If vstrValue Is Nothing Then Return False
                                                                                            f.Controls.OfType(Of Button).First(Function(o) o.Text = vstrValue).PerformClick()
                                                                                            Return True
                                                                                        End Function
        Using lfrmLoader As dlgImageBulkLoader = Restored()
            Click(lfrmLoader, "ctlBtnImagesSex", lobjChoose("Does"))
            Click(lfrmLoader, "ctlBtnImagesAge", lobjChoose("2.5"))
            lfrmLoader.ctlAntler_BooneCrokett.Text = "90"
            ' Closing the antler dialog unanswered keeps the typed 90.
            Click(lfrmLoader, "ctlBtnImagesAntlerScore", lobjChoose(Nothing))
            Assert.Equal({"Does", "2.5", "90", "False"}, {lfrmLoader.ctlSex.Text, lfrmLoader.ctlAge.Text, lfrmLoader.ctlAntler_BooneCrokett.Text, lfrmLoader.ctlSaveImage.Checked.ToString})
            lfrmLoader.ctlSex.SelectedIndex = lfrmLoader.ctlSex.FindStringExact("Bucks")
            ' Now the deer is a buck, so the age dialog also offers 0.5; closing it unanswered
            ' keeps 2.5.
            Click(lfrmLoader, "ctlBtnImagesAge", lobjChoose(Nothing))
            Click(lfrmLoader, "ctlBtnImagesAntlerScore", lobjChoose("150"))
            Assert.Equal({"Bucks", "2.5", "150"}, {lfrmLoader.ctlSex.Text, lfrmLoader.ctlAge.Text, lfrmLoader.ctlAntler_BooneCrokett.Text})
        End Using
        ' Scores run from 60 to 200 in tens, because Range(6, 15) gives 6 through 20.
        Dim lstrScores As String = String.Join(",", Enumerable.Range(6, 15).Select(Function(o) o * 10))
        ' Captions in the order the dialogs opened: sex, age while a doe, antler, age while a
        ' buck, antler.
        Assert.Equal({"Bucks,Does,Fawns,Quality Bucks,Unidentifieds,&Cancel", "1.5,2.5,3.5,4.5,5.5,&Cancel", lstrScores & ",&Cancel", "0.5,1.5,2.5,3.5,4.5,5.5,&Cancel", lstrScores & ",&Cancel"}, lobjButtons)
    End Sub
End Class
