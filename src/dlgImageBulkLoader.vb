''' <summary>
''' Walks the user through a folder of image files one at a time and records each one as a deer
''' observation in a chosen journal. The user first picks a journal, a property and location, and an
''' image folder, then unlocks the image panel. The constructor restores these choices from a
''' per-user settings file. DisplayImage keeps mastrFileNames, mintIMAGE_INDEX and the shown picture
''' in step. Each Done or New click runs InfoSave inside one database transaction: InfoValid checks
''' the fields, a journal entry and an observation header are created when none exists or the image
''' date changes, and then an image row, a deer observation row (with an antler row for bucks) and a
''' totals row are added. Done then clears the fields and moves to the next file, while New keeps
''' the same image for another observation.
''' </summary>
Public Class dlgImageBulkLoader
    Inherits BS_CTRL_Base.FormDialog

#Region "Constructors"
    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()

        ctlImageDisplay.FlagDisplayBestFit = True
        ctlImageDisplay.FlagPerformBestFit = True

        ' The blank first item lets the sex be left unset. InfoSave_ObservationInfo_Deer maps each
        ' label by its first letter, so a new label must start with a letter that mapping handles,
        ' or its gender code is stored as Nothing.
        ctlSex.Items.Add("")
        ctlSex.Items.Add("Bucks")
        ctlSex.Items.Add("Does")
        ctlSex.Items.Add("Fawns")
        ctlSex.Items.Add("Quality Bucks")
        ctlSex.Items.Add("Unidentifieds")

        ctlTrackingNo.mobjTYPETRACKING_NO = 2

        Dim lstrFolder As String
        ' Settings live in a per-user file named after the Windows account, in a Profiles folder
        ' under the application's local directory. The folder is created up front so the INI
        ' object has a place to read and write.
        lstrFolder = BS_BO_App_Main.Global.mobjApp.DirLocal & "\Profiles"
        If IO.Directory.Exists(lstrFolder) = False Then
            IO.Directory.CreateDirectory(lstrFolder)
        End If
        mobjINI = New BS_BO_App_Main.INIFile
        mobjINI.mstrINIFileName = Environment.UserName & ".config"
        mobjINI.mstrINIFilePath = lstrFolder
        Dim lstrValue As String
        ' Every settings read and write in this class uses this same key path, repeated as a
        ' literal in several handlers. Changing one copy without the others would split the saved
        ' values.
        Dim lstrPath As String = "appSettings//journal//imageloader//deerobservations"

        ctlDir_Images.Text = mobjINI.Read(lstrPath, "last image dir selected", "")

        ' The journal ID and its display name are kept under separate keys, so the name can be
        ' shown without querying the journal table. An empty or non-numeric ID leaves
        ' mintJournal_ID at -1, and the journal setup further down is skipped.
        lstrValue = mobjINI.Read(lstrPath, "last journal selected", "")
        ctlJournal.Text = mobjINI.Read(lstrPath, "last journal selected name", "")
        If IsNumeric(lstrValue) = True Then
            mintJournal_ID = CInt(lstrValue)
        End If

        ' The remembered folder may no longer exist, and an empty setting fails this check too. In
        ' either case the box is cleared, so ctlSetInformation_Click refuses to continue.
        If IO.Directory.Exists(ctlDir_Images.Text) = True Then
            ' GetFiles returns every file at the top level, not only pictures. A file that is not
            ' a picture fails to load in DisplayImage, which shows the placeholder bitmap instead.
            mastrFileNames = IO.Directory.GetFiles(ctlDir_Images.Text)
            Array.Sort(mastrFileNames)
            ' The display is reset first so that an empty folder leaves the message text showing
            ' rather than a stale picture.
            ctlImageDisplay.Text = "No Images to display."
            ctlImageDisplay.Image = Nothing
            ctlImageDisplay.Update_ScrollBars()
            If Not (mastrFileNames Is Nothing) Then
                If mastrFileNames.GetLength(0) > 0 Then
                    DisplayImage(0)
                End If
            End If
        Else
            ctlDir_Images.Text = ""
        End If

        If mintJournal_ID > 0 Then
            ctlPropertyAndLocation.Enabled = True
            ctlPropertyAndLocation.mobjJOURNAL_ID = mintJournal_ID
            Dim lstrLocationID As String
            Dim lstrPropertyID As String = mobjINI.Read(lstrPath, "last property selected", "")
            Dim lstrPropertyJournalID As String = mobjINI.Read(lstrPath, "last property journal selected", "")
            lstrLocationID = mobjINI.Read(lstrPath, "last location selected", "")
            ' The property is restored only when both of its IDs are numeric. The location is
            ' applied only inside this branch, so a saved location is ignored when the property
            ' keys are missing.
            If IsNumeric(lstrPropertyID) And IsNumeric(lstrPropertyJournalID) Then
                ctlPropertyAndLocation.mobjPROPERTY_ID = lstrPropertyID
                ctlPropertyAndLocation.mobjPROPERTY_JOURNAL_ID = lstrPropertyJournalID
                If IsNumeric(lstrLocationID) Then
                    ctlPropertyAndLocation.mobjLOCATION_ID = lstrLocationID
                End If
            End If

            ' InfoRefresh runs after all the IDs are assigned, so the control loads with the
            ' restored selection. The tracking number control is then scoped to the same journal.
            ctlPropertyAndLocation.InfoRefresh(Me)
            ctlTrackingNo.mobjJOURNAL_ID = mintJournal_ID
            ctlTrackingNo.InfoRefresh(Me)
        End If
    End Sub
#End Region

#Region "Class Level Constants, Variables, Etc..."
    ''' <summary>
    ''' -1 means there is no current journal entry. InfoSave creates an entry whenever this is
    ''' negative or the image date changes, and the Done and New handlers put the old value back if
    ''' the save rolls back.
    ''' </summary>
    Public mintEntry_ID As Integer = -1
    ''' <summary>
    ''' Key of the image row most recently written by InfoSave_Image. The deer observation and
    ''' antler rows written after it reference this value, and InfoClear resets it to -1.
    ''' </summary>
    Public mintIMAGE_ID As Integer = -1
    ''' <summary>
    ''' Position in mastrFileNames of the file on display. Only DisplayImage assigns it, and
    ''' InfoSave_Image reads the file at this position.
    ''' </summary>
    Public mintIMAGE_INDEX As Integer = -1
    ''' <summary>
    ''' -1 means no journal has been chosen. It is set from the settings file or from the journal
    ''' dialog.
    ''' </summary>
    Public mintJournal_ID As Integer = -1
    Public mintTotal_ID As Integer = -1
    ''' <summary>
    ''' Owner of the journal dialog and the form its errors are reported against. It is assigned
    ''' from outside this class.
    ''' </summary>
    Public mobjParentForm As System.Windows.Forms.Form
    ''' <summary>
    ''' The yyyy-MM-dd date string the current entry was created for. Each new image's date is
    ''' compared with it to decide whether a new entry is needed.
    ''' </summary>
    Public mobjEntryDate As Object = Nothing
    ''' <summary>
    ''' Short time string read from the image on each save. It is stored in the image and totals
    ''' rows and set back to Nothing at the start of every InfoSave.
    ''' </summary>
    Public mobjTIME_OBSERVED As Object = Nothing
    ''' <summary>
    ''' Full paths in culture string order, so IMG_10.jpg comes before IMG_2.jpg. Images are walked
    ''' in this order, not by date.
    ''' </summary>
    Public mastrFileNames() As String = Nothing
    ''' <summary>
    ''' Each flag records that its field has received focus. GotFocus sets it, and InfoClear clears
    ''' it.
    ''' </summary>
    Private mbolAlreadyShowed_Age As Boolean = False
    Private mbolAlreadyShowed_Sex As Boolean = False
    Private mbolAlreadyShowed_AntlerScore As Boolean = False
    ''' <summary>
    ''' Per-user settings file opened in the constructor. It is written whenever the folder, journal
    ''' or property selection changes.
    ''' </summary>
    Private mobjINI As BS_BO_App_Main.INIFile
#End Region

#Region "Events - ctlAge"
    Private Sub ctlAge_GotFocus(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlAge.GotFocus
        Try
        Catch lobjException As System.Exception
            BS_BO_App_Main.Global.mobjApp.HandleError(lobjException, Me)
        Finally
            mbolAlreadyShowed_Age = True
        End Try
    End Sub
#End Region


#Region "Events - ctlAntler_BooneCrokett"

    ''' <summary>
    ''' Lets the user pick an antler score from a picture-based dialog. When the dialog returns no
    ''' value, the text box keeps what it had.
    ''' </summary>
    Private Sub ctlBtnImagesAntlerScore_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlBtnImagesAntlerScore.Click
        Try
            Dim lfrmDialog As New BS_CO_Wildlife_Deer.dlgSelectionImageAntlerScore
            lfrmDialog.ShowDialog(Me)
            If lfrmDialog.mobjValue Is Nothing = False Then
                ctlAntler_BooneCrokett.Text = lfrmDialog.mobjValue.ToString
            End If
            lfrmDialog.Dispose()
            lfrmDialog = Nothing
        Catch lobjException As System.Exception
            BS_BO_App_Main.Global.mobjApp.HandleError(lobjException, Me)
        Finally
        End Try
    End Sub

    Private Sub ctlAntler_BooneCrokett_GotFocus(ByVal vobjSender As System.Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlAntler_BooneCrokett.GotFocus
        Try
        Catch lobjException As System.Exception
            BS_BO_App_Main.Global.mobjApp.HandleError(lobjException, Me)
        Finally
            mbolAlreadyShowed_AntlerScore = True
        End Try
    End Sub

#End Region

#Region "Events - ctl_DirImages"

    ''' <summary>
    ''' The file list and the folder box are both cleared before the result is checked, so
    ''' cancelling the browser leaves no folder selected and no images loaded. Only an OK choice is
    ''' written to the settings file.
    ''' </summary>
    Private Sub ctlBtn_DirImages_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlBtn_DirImages.Click
        Try
            Dim lobjResults As DialogResult
            lobjResults = ctlFolderBrowserDialog.ShowDialog(Me)
            mastrFileNames = Nothing
            ctlDir_Images.Text = ""
            If lobjResults = Windows.Forms.DialogResult.OK Then
                ctlDir_Images.Text = ctlFolderBrowserDialog.SelectedPath
                ' Only the top level of the folder is listed, sorted by name.
                mastrFileNames = IO.Directory.GetFiles(ctlFolderBrowserDialog.SelectedPath)
                Array.Sort(mastrFileNames)
                Dim lstrPath As String = "appSettings//journal//imageloader//deerobservations"
                mobjINI.Write(lstrPath, "last image dir selected", ctlDir_Images.Text)
            End If
            ' mintIMAGE_INDEX is not reset here; only DisplayImage(0) reassigns it. After a cancel
            ' it keeps its old value while mastrFileNames is Nothing.
            ctlImageDisplay.Text = "No Images to display."
            ctlImageDisplay.Image = Nothing
            ctlImageDisplay.Update_ScrollBars()
            If Not (mastrFileNames Is Nothing) Then
                If mastrFileNames.GetLength(0) > 0 Then
                    DisplayImage(0)
                End If
            End If


        Catch lobjException As System.Exception
            BS_BO_App_Main.Global.mobjApp.HandleError(lobjException, Me)
        End Try
    End Sub

#End Region

#Region "Events - ctlBtn_SelectJournal"

    ''' <summary>
    ''' Sets the working journal, saves it to the settings file, and rescopes the property/location
    ''' and tracking number controls to it. Any result other than OK drops the journal, disables the
    ''' property control and clears both controls.
    ''' </summary>
    Private Sub ctlBtn_SelectJournal_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlBtn_SelectJournal.Click
        Try
            Dim lintJournal_ID As Integer
            Dim lfrmDialog As New dlgJournalOpen()
            lfrmDialog.ShowDialog(mobjParentForm)
            If lfrmDialog.DialogResult = System.Windows.Forms.DialogResult.OK Then
                ' The first element of the dialog's Values is taken as the journal ID. CInt throws
                ' if it is not numeric, and that error is reported against mobjParentForm.
                lintJournal_ID = CInt(lfrmDialog.Values.Item(0))
                mintJournal_ID = lintJournal_ID
                Dim lobjJournal As BS_DO_App_Main.TBL_APP_JOURNAL
                lobjJournal = New BS_DO_App_Main.TBL_APP_JOURNAL
                lobjJournal.Populate(lintJournal_ID)
                Dim lrowJournal As BS_DO_App_Main.DS_APP_JOURNAL.APP_JOURNALRow
                ' If the journal row is missing or its name is null, ctlJournal keeps its previous
                ' text, and that text is what gets saved as the name below.
                If lobjJournal.DataSet.APP_JOURNAL.Rows.Count > 0 Then
                    lrowJournal = CType(lobjJournal.DataSet.APP_JOURNAL.Rows(0), BS_DO_App_Main.DS_APP_JOURNAL.APP_JOURNALRow)
                    With lrowJournal
                        If Not .IsNAME_OF_JOURNALNull Then
                            ctlJournal.Text = .NAME_OF_JOURNAL.ToString
                        End If
                    End With
                End If

                Dim lstrPath As String = "appSettings//journal//imageloader//deerobservations"
                mobjINI.Write(lstrPath, "last journal selected", mintJournal_ID.ToString)
                mobjINI.Write(lstrPath, "last journal selected name", ctlJournal.Text)

                ctlPropertyAndLocation.Enabled = True
                ctlPropertyAndLocation.mobjJOURNAL_ID = mintJournal_ID

                ctlPropertyAndLocation.InfoRefresh(Me)
                ctlTrackingNo.mobjJOURNAL_ID = mintJournal_ID
                ctlTrackingNo.InfoRefresh(Me)
            Else
                mintJournal_ID = -1
                ctlJournal.Text = ""
                ctlPropertyAndLocation.Enabled = False
                ctlPropertyAndLocation.InfoClear()
                ctlTrackingNo.InfoClear()
            End If
            lfrmDialog.Dispose()
        Catch lobjException As System.Exception
            BS_BO_App_Main.Global.mobjApp.HandleError(lobjException, mobjParentForm)
        Finally
        End Try
    End Sub

#End Region

#Region "Events - ctlBtnImages_Age"

    ''' <summary>
    ''' The gender hint depends only on the first letter of the sex text. A value starting with D
    ''' (Does, among the list items) sets mbolGender_Buck to False. Bucks, Quality Bucks, Fawns,
    ''' Unidentifieds and a blank value all leave the dialog's own default.
    ''' </summary>
    Private Sub ctlBtnImagesAge_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlBtnImagesAge.Click
        Try
            Dim lfrmDialog As New BS_CO_Wildlife_Deer.dlgSelectionImageAge()
            If ctlSex.Text.ToString.Length > 0 Then
                If ctlSex.Text.ToString.Chars(0) = "D" Then
                    lfrmDialog.mbolGender_Buck = False
                End If
            End If
            lfrmDialog.ShowDialog(Me)
            If lfrmDialog.mobjValue Is Nothing = False Then
                ctlAge.Text = lfrmDialog.mobjValue.ToString
            End If
            lfrmDialog.Dispose()
            lfrmDialog = Nothing
        Catch lobjException As System.Exception
            BS_BO_App_Main.Global.mobjApp.HandleError(lobjException, Me)
        Finally
        End Try
    End Sub

#End Region

#Region "Events - ctlBtnImages_Sex"

    Private Sub ctlBtnImagesSex_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlBtnImagesSex.Click
        Try
            Dim lfrmDialog As New BS_CO_Wildlife_Deer.dlgSelectionImageSex()
            lfrmDialog.ShowDialog(Me)
            If lfrmDialog.mobjValue Is Nothing = False Then
                ctlSex.Text = lfrmDialog.mobjValue.ToString
                ' Choosing Does or Fawns unchecks Save Image, so InfoSave_Image stores no original
                ' or thumbnail for that observation. Picking a buck afterwards does not check it
                ' again.
                If ctlSex.Text.Trim.ToUpper = "DOES" Or ctlSex.Text.Trim.ToUpper = "FAWNS" Then
                    ctlSaveImage.Checked = False
                End If
            End If
            lfrmDialog.Dispose()
            lfrmDialog = Nothing
        Catch lobjException As System.Exception
            BS_BO_App_Main.Global.mobjApp.HandleError(lobjException, Me)
        Finally
        End Try
    End Sub
#End Region

#Region "Events - ctlEnter_Done"

    Private Sub ctlEnterDone_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlEnterDone.Click
        ' InfoSave may replace mintEntry_ID and mobjEntryDate when it starts a new entry. These
        ' copies let the Catch put them back, so after a rollback the form does not point at an
        ' entry row that was never committed.
        Dim lintEntry_ID As Integer = mintEntry_ID
        Dim lobjEntryDate As Object = mobjEntryDate
        Try
            ' The "ENTRY" transaction wraps every row InfoSave writes. On failure it is rolled
            ' back, the entry the save found stays the current one, and the image index is not
            ' advanced, because the increment comes after the commit.
            BS_BO_App_Main.Global.mobjConnection.Database.TransactionBegin("ENTRY")
            Me.InfoSave(Me)
            BS_BO_App_Main.Global.mobjConnection.Database.TransactionCommit("ENTRY")
            ' InfoClear leaves mintEntry_ID and mobjEntryDate alone, so the next image with the
            ' same date is added to the same entry.
            Me.InfoClear(Me)
            ' After the last file the index goes one past the end. DisplayImage then fails to read
            ' that path, shows the placeholder bitmap, and the counter reads one more than the
            ' file count.
            mintIMAGE_INDEX = mintIMAGE_INDEX + 1
            DisplayImage(mintIMAGE_INDEX)
        Catch lobjException As System.Exception
            BS_BO_App_Main.Global.mobjConnection.Database.TransactionRollback("ENTRY")
            mintEntry_ID = lintEntry_ID
            mobjEntryDate = lobjEntryDate
            BS_BO_App_Main.Global.mobjApp.HandleError(lobjException, Me)
        Finally
        End Try
    End Sub
#End Region

#Region "Events - ctlEnter_New"

    ''' <summary>
    ''' Saves the current observation like Done but stays on the same image, so several groups of
    ''' deer in one picture can be recorded. Each save still writes its own image row with a new
    ''' IMAGE_ID.
    ''' </summary>
    Public Sub ctlEnterNew_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlEnterNew.Click
        Dim lintEntry_ID As Integer = mintEntry_ID
        Dim lobjEntryDate As Object = mobjEntryDate
        Try
            BS_BO_App_Main.Global.mobjConnection.Database.TransactionBegin("ENTRY")
            Me.InfoSave(Me)
            BS_BO_App_Main.Global.mobjConnection.Database.TransactionCommit("ENTRY")
            If Me.Values.Count >= 2 Then
                Me.Values.RemoveAt(1)
            End If
            Me.InfoClear(Me)
            ' InfoRefresh only runs Update_Control, which re-enables the age button because
            ' InfoClear has just blanked the sex.
            Me.InfoRefresh(Me)

            mbolAlreadyShowed_Age = False
            mbolAlreadyShowed_Sex = False

        Catch lobjException As System.Exception
            BS_BO_App_Main.Global.mobjConnection.Database.TransactionRollback("ENTRY")
            mintEntry_ID = lintEntry_ID
            mobjEntryDate = lobjEntryDate
            BS_BO_App_Main.Global.mobjApp.HandleError(lobjException, Me)
        Finally
        End Try
    End Sub
#End Region

#Region "Events - ctlGotoImageFirst"
    Private Sub ctlGotoImageFirst_Click(ByVal vobjSender As Object, ByVal vobjE As System.EventArgs) Handles ctlGotoImageFirst.Click
        Try
            If mastrFileNames Is Nothing = False Then
                If mastrFileNames.GetLength(0) > 0 Then
                    DisplayImage(0)
                End If
            End If
        Catch lobjException As System.Exception
            BS_BO_App_Main.Global.mobjApp.HandleError(lobjException, Me)
        Finally
        End Try
    End Sub
#End Region


#Region "Events - ctlGotoImageLast"
    Private Sub ctlGotoImageLast_Click(ByVal vobjSender As Object, ByVal vobjE As System.EventArgs) Handles ctlGotoImageLast.Click
        Try
            If mastrFileNames Is Nothing = False Then
                If mastrFileNames.GetLength(0) > 0 Then
                    DisplayImage(mastrFileNames.GetLength(0) - 1)
                End If
            End If
        Catch lobjException As System.Exception
            BS_BO_App_Main.Global.mobjApp.HandleError(lobjException, Me)
        Finally
        End Try
    End Sub
#End Region

#Region "Events - ctlGotoImageNext"
    Private Sub ctlGotoImageNext_Click(ByVal vobjSender As Object, ByVal vobjE As System.EventArgs) Handles ctlGotoImageNext.Click
        Try
            If mastrFileNames Is Nothing = False Then
                ' The upper bound is checked, so Next does nothing on the last file.
                If mintIMAGE_INDEX + 1 < mastrFileNames.GetLength(0) Then
                    DisplayImage(mintIMAGE_INDEX + 1)
                End If
            End If
        Catch lobjException As System.Exception
            BS_BO_App_Main.Global.mobjApp.HandleError(lobjException, Me)
        Finally
        End Try
    End Sub
#End Region

#Region "Events - ctlGotoImagePrevious"
    Private Sub ctlGotoImagePrevious_Click(ByVal vobjSender As Object, ByVal vobjE As System.EventArgs) Handles ctlGotoImagePrevious.Click
        Try
            ' Only the index is checked here. If the file list was cleared, DisplayImage itself
            ' returns without doing anything.
            If mintIMAGE_INDEX > 0 Then
                DisplayImage(mintIMAGE_INDEX - 1)
            End If
        Catch lobjException As System.Exception
            BS_BO_App_Main.Global.mobjApp.HandleError(lobjException, Me)
        Finally
        End Try
    End Sub
#End Region

#Region "Events - ctlPropertyAndLocation"

    ''' <summary>
    ''' Remembers the property, property journal and location chosen in the control, so the
    ''' constructor can restore them. Nothing is written unless the journal and both property IDs
    ''' are numeric. A non-numeric location leaves the earlier saved location in place.
    ''' </summary>
    Private Sub ctlPropertyAndLocation_InfoSave(ByVal vobjSender As Object) Handles ctlPropertyAndLocation.InfoSave
        Try
            Dim lstrPath As String = "appSettings//journal//imageloader//deerobservations"
            If IsNumeric(ctlPropertyAndLocation.mobjJOURNAL_ID) And IsNumeric(ctlPropertyAndLocation.mobjPROPERTY_ID) And IsNumeric(ctlPropertyAndLocation.mobjPROPERTY_JOURNAL_ID) Then
                mobjINI.Write(lstrPath, "last property selected", ctlPropertyAndLocation.mobjPROPERTY_ID.ToString)
                mobjINI.Write(lstrPath, "last property journal selected", ctlPropertyAndLocation.mobjPROPERTY_JOURNAL_ID.ToString)
                If IsNumeric(ctlPropertyAndLocation.mobjLOCATION_ID) Then
                    mobjINI.Write(lstrPath, "last location selected", ctlPropertyAndLocation.mobjLOCATION_ID.ToString)
                End If
            End If
        Catch lobjException As System.Exception
            BS_BO_App_Main.Global.mobjApp.HandleError(lobjException, Me)
        Finally
        End Try
    End Sub

#End Region

#Region "Events - ctlSetInformation"

    Private Sub ctlSetInformation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctlSetInformation.Click
        Try
            ' The image panel is unlocked only when the folder exists and the four IDs are set.
            If IO.Directory.Exists(ctlDir_Images.Text) = False Then
                MsgBox("You must first specify the directory the images are in.")
                Exit Sub
            End If
            ' And evaluates all four checks, and every one must be numeric. Once the panel is
            ' unlocked, the folder and property panels stay disabled, because nothing in this
            ' class enables them again.
            If IsNumeric(ctlPropertyAndLocation.mobjJOURNAL_ID) And IsNumeric(ctlPropertyAndLocation.mobjLOCATION_ID) And IsNumeric(ctlPropertyAndLocation.mobjPROPERTY_ID) And IsNumeric(ctlPropertyAndLocation.mobjPROPERTY_JOURNAL_ID) Then
                ctlImageInfo.Enabled = True
                ctlImageDirInfo.Enabled = False
                ctlPropertyInfo.Enabled = False
            Else
                MsgBox("You must first specify the Journal, Property, and Location Information.")
            End If
        Catch lobjException As System.Exception
            BS_BO_App_Main.Global.mobjApp.HandleError(lobjException, Me)
        Finally
        End Try
    End Sub
#End Region

#Region "Events - ctlSex"
  
    ''' <summary>
    ''' Sex changes from either event go to Update_Control, which sets the fawn age and whether the
    ''' age button is enabled.
    ''' </summary>
    Private Sub ctlSex_InfoSave(ByVal vobjSender As Object) Handles ctlSex.InfoSave
        Try
            Me.Update_Control()
        Catch lobjException As System.Exception
            BS_BO_App_Main.Global.mobjApp.HandleError(lobjException, Me)
        Finally
        End Try
    End Sub

    Private Sub ctlSex_GotFocus(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlSex.GotFocus
        Try
        Catch lobjException As System.Exception
            BS_BO_App_Main.Global.mobjApp.HandleError(lobjException, Me)
        Finally
            mbolAlreadyShowed_Sex = True
        End Try
    End Sub

    Private Sub ctlSex_SelectedValueChanged(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlSex.SelectedValueChanged
        Try
            Me.Update_Control()
        Catch lobjException As System.Exception
            BS_BO_App_Main.Global.mobjApp.HandleError(lobjException, Me)
        Finally
        End Try
    End Sub

#End Region

#Region "Events - ctlTrackingNo"

    ''' <summary>
    ''' When a tracking number is chosen, the fields are prefilled from an earlier observation that
    ''' has that number.
    ''' </summary>
    Private Sub ctlTrackingNo_InfoSave(ByVal vobjSender As Object) Handles ctlTrackingNo.InfoSave
        Try
            Me.InfoRefresh_ImageInfo_TrackingInfo()
        Catch lobjException As System.Exception
            BS_BO_App_Main.Global.mobjApp.HandleError(lobjException, Me)
        Finally
        End Try
    End Sub

#End Region

#Region "Methods - DirectoryListing"

    ''' <summary>
    ''' Shows the file at vintIndex and updates the counter. The index is only checked against an
    ''' empty list, so callers must pass a valid position or accept the placeholder.
    ''' </summary>
    Private Sub DisplayImage(ByVal vintIndex As Integer)
        If mastrFileNames Is Nothing = False Then
            If mastrFileNames.GetLength(0) > 0 Then
                ' The ### format prints only the digits needed. For example, index 4 in a list of
                ' 12 files gives Image 5 of 12.
                ctlImageIndicator.Text = "Image " & (vintIndex + 1).ToString("###") & " of " & mastrFileNames.GetLength(0).ToString("###")
                ' The index is stored before loading, so a file that fails to load still becomes
                ' the current one, and InfoSave reads its path.
                mintIMAGE_INDEX = vintIndex
                Dim lobjImageShown As Image = ctlImageDisplay.Image
                Try
                    ' Image.FromFile keeps the file open for as long as the Image object lives, so
                    ' the image shown before is disposed once another one is shown.
                    ctlImageDisplay.Image = Image.FromFile(mastrFileNames(vintIndex).ToString)
                Catch lobjException As System.Exception
                    Dim lobjAssembly As System.Reflection.Assembly
                    lobjAssembly = System.Reflection.Assembly.GetExecutingAssembly()
                    Dim lobjStream As System.IO.Stream
                    ' Fallback picture embedded in the assembly. If this resource is missing too,
                    ' the previous image stays on display.
                    lobjStream = lobjAssembly.GetManifestResourceStream("App_Main.NoImageAvailable.bmp")

                    If Not lobjStream Is Nothing Then
                        Dim lobjBitmap As New Bitmap(lobjStream)
                        If Not lobjBitmap Is Nothing Then
                            ctlImageDisplay.Image = lobjBitmap
                            ctlImageDisplay.Refresh()
                        End If
                    End If
                End Try
                ' The identity check matters when the fallback resource is missing. The control
                ' then still holds the previous image, which must not be disposed while it is
                ' shown.
                If Not lobjImageShown Is Nothing And Not lobjImageShown Is ctlImageDisplay.Image Then
                    lobjImageShown.Dispose()
                End If
                ctlImageDisplay.Update_ScrollBars()
            End If
        End If
    End Sub

#End Region

#Region "Methods - InfoChanged"

    ''' <summary>
    ''' Reports a change if the base form finds one or if any of the five observation inputs
    ''' changed. Or evaluates all five calls.
    ''' </summary>
    Public Overrides Function InfoChanged(ByVal vobjSender As Object) As Boolean
        Dim lbolChanged As Boolean = MyBase.InfoChanged(vobjSender)
        If Not lbolChanged Then
            lbolChanged = ctlNumberObserved.HasValueChanged() Or ctlAge.HasValueChanged() Or ctlAntler_BooneCrokett.HasValueChanged() Or ctlSex.HasValueChanged() Or ctlTrackingNo.HasValueChanged()
        End If
        Return lbolChanged
    End Function

#End Region

#Region "Methods - InfoClear"

    ''' <summary>
    ''' Clears only the per-observation fields. Journal, entry ID, entry date, image index, folder
    ''' and property/location are kept, so consecutive images share the same context.
    ''' </summary>
    Public Overrides Sub InfoClear(ByVal vobjSender As Object)
        mintIMAGE_ID = -1
        mintTotal_ID = -1
        ctlAntler_BooneCrokett.Text = ""
        ctlAge.Text = ""
        ctlNumberObserved.Text = ""
        ctlSex.Text = ""
        ctlTrackingNo.InfoClear()
        mbolAlreadyShowed_Age = False
        mbolAlreadyShowed_Sex = False
        mbolAlreadyShowed_AntlerScore = False
    End Sub

#End Region

#Region "Methods - InfoSave"

    ''' <summary>
    ''' Writes one observation in a fixed order that later steps depend on: validation, then a new
    ''' entry and observation header when needed, then the image row (which sets mintIMAGE_ID), then
    ''' the deer observation that references it, then a totals row. Callers wrap it in the ENTRY
    ''' transaction, because any step can throw after earlier rows are written.
    ''' </summary>
    Public Overrides Sub InfoSave(ByVal vobjSender As Object)
        MyBase.InfoSave(vobjSender)
        ' InfoValid throws on the first missing or invalid field, which stops the save before any
        ' row is written in this method.
        Me.InfoValid(vobjSender)
        Dim lbolIsLogChange As Boolean = False
        Dim lobjTotals As BS_DO_Wildlife.TBL_APP_ENTRY_WILDLIFE_DEER__TOTALS
        Dim lobjEntryDate As Object
        Dim lobjGENDER As Object = Nothing
        lbolIsLogChange = False
        ' The totals row gets the trimmed list label itself, such as Quality Bucks, while the
        ' observation row gets a one-letter code.
        If ctlSex.Text.Length >= 1 Then
            lobjGENDER = ctlSex.Text.Trim
        End If
        Dim lobjImage As Image = ctlImageDisplay.Image
        mobjTIME_OBSERVED = Nothing
        lobjEntryDate = Nothing
        ' The capture time is read from the image's metadata. If the Info object cannot be built,
        ' or DTOrig is not a date, the entry date stays Nothing. The fallbacks run only when
        ' reading DTOrig throws: first the DateTime property, then the file's creation time.
        Dim lobjImageInfo As BS_BO_Image_Info.Info = Nothing
        If Not lobjImage Is Nothing Then
            Try
                lobjImageInfo = New BS_BO_Image_Info.Info(lobjImage)
            Catch
            End Try
            If Not lobjImageInfo Is Nothing Then
                Try
                    If IsDate(lobjImageInfo.DTOrig) Then
                        mobjTIME_OBSERVED = lobjImageInfo.DTOrig.ToShortTimeString()
                        lobjEntryDate = lobjImageInfo.DTOrig.ToString("yyyy-MM-dd")
                    End If
                Catch lobjException As System.Exception
                    Try
                        mobjTIME_OBSERVED = CDate(lobjImageInfo.DateTime).ToShortTimeString()
                        lobjEntryDate = CDate(lobjImageInfo.DateTime).ToString("yyyy-MM-dd")
                    Catch lobjExceptionDate As System.Exception
                        Try
                            Dim lobjFile As New System.IO.FileInfo(mastrFileNames(mintIMAGE_INDEX).ToString)
                            mobjTIME_OBSERVED = lobjFile.CreationTime.ToShortTimeString()
                            lobjEntryDate = lobjFile.CreationTime.ToString("yyyy-MM-dd")
                        Catch lobjExceptionFile As System.Exception
                        End Try
                    End Try
                End Try
            End If
        End If

        ' This is a late-bound comparison of the two date strings. A different day, or the first
        ' image after the dialog opens, starts a new entry. Because files follow name order,
        ' images dated A, A, B, A produce three entries.
        If lobjEntryDate <> mobjEntryDate Then
            mintEntry_ID = -1
        End If

        Dim lobjEntryJournal As BS_DO_App_Main.TBL_APP_ENTRY_JOURNAL
        If mintEntry_ID < 0 Then
            lobjEntryJournal = New BS_DO_App_Main.TBL_APP_ENTRY_JOURNAL
            ' Entry keys are allocated per journal. mobjEntryDate is updated together with the ID
            ' so the next image can be compared with it.
            mintEntry_ID = CInt(lobjEntryJournal.GetNextPrimaryKey(mintJournal_ID))
            mobjEntryDate = lobjEntryDate
            lbolIsLogChange = False
            lobjEntryJournal.InsertUpdate( _
            DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss"), _
            DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss"), _
            lobjEntryDate, _
            "AutoLoaded Whitetail Observation", _
            0, mintEntry_ID, 0, mintJournal_ID, "", 4, Not lbolIsLogChange)
            ' The observation header with property and location is written once per entry, not
            ' once per image.
            Me.InfoSave_ObservationInfo()
        End If

        ' InfoSave_Image must come first, because it sets mintIMAGE_ID, which
        ' InfoSave_ObservationInfo_Deer and InfoSave_MI_Buck store.
        Me.InfoSave_Image()
        Me.InfoSave_ObservationInfo_Deer()

        lobjTotals = New BS_DO_Wildlife.TBL_APP_ENTRY_WILDLIFE_DEER__TOTALS
        ' A fresh totals key is taken on every save, so each Done or New adds a new totals row
        ' under the entry rather than updating an existing one.
        mintTotal_ID = CInt(lobjTotals.GetNextPrimaryKey(mintEntry_ID, mintJournal_ID))
        lbolIsLogChange = False
        lobjTotals.InsertUpdate( _
        ctlAge.Text, mintEntry_ID, lobjGENDER, mintJournal_ID, _
        Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _
        ctlNumberObserved.Text, mobjTIME_OBSERVED, mintTotal_ID, Not lbolIsLogChange)
    End Sub

    ''' <summary>
    ''' Adds an image row for the displayed file under the current entry. The row holds the file's
    ''' metadata and, when Save Image is checked, the keys of the stored original and thumbnail.
    ''' </summary>
    Private Sub InfoSave_Image()
        Dim lobjImage As Image
        Dim lobjData As New IO.MemoryStream()
        lobjImage = ctlImageDisplay.Image

        Dim lobjObservationImages As BS_DO_App_Main.TBL_APP_ENTRY_JOURNAL_IMAGES
        Dim lobjIMAGE_ID As Object
        lobjObservationImages = New BS_DO_App_Main.TBL_APP_ENTRY_JOURNAL_IMAGES

        ' A new image key is allocated on every call, within the current entry and journal.
        lobjIMAGE_ID = lobjObservationImages.GetNextPrimaryKey(mintEntry_ID, mintJournal_ID)

        ' The path comes from mintIMAGE_INDEX, so DisplayImage must already have run. If the index
        ' is past the end of the list, this line throws and the caller's transaction rolls back.
        Dim lobjFile As New System.IO.FileInfo(mastrFileNames(mintIMAGE_INDEX))
        Dim IMAGE_CREATED_DATETIME As Object = Nothing
        Dim IMAGE_MODIFIED_DATETIME As Object = Nothing
        Dim IMAGE_LOCATION_PATH As Object = Nothing
        Dim IMAGE_LOCATION_FILE As Object = Nothing
        Dim IMAGE_DISK_SIZE As Object = Nothing
        If Not lobjFile Is Nothing Then
            ' The file's creation time is stored as the created datetime, and its last write time
            ' as the modified datetime.
            IMAGE_CREATED_DATETIME = lobjFile.CreationTime.ToString("yyyy-MM-dd HH:mm:ss")
            IMAGE_MODIFIED_DATETIME = lobjFile.LastWriteTime.ToString("yyyy-MM-dd HH:mm:ss")
            IMAGE_LOCATION_PATH = lobjFile.DirectoryName
            IMAGE_LOCATION_FILE = lobjFile.Name
            IMAGE_DISK_SIZE = lobjFile.Length
        ElseIf Not lobjImage Is Nothing Then
            lobjImage.Save(lobjData, System.Drawing.Imaging.ImageFormat.Jpeg)
            If lobjData Is Nothing = False Then
                IMAGE_DISK_SIZE = lobjData.Length \ 3
            End If
        End If

        Dim lobjIMAGE_ORIGINAL As Object = Nothing
        Dim lobjIMAGE_THUMBNAIL As Object = Nothing
        ' When Save Image is unchecked, the row is written with no original or thumbnail keys but
        ' still records the file's path and size.
        If Not lobjImage Is Nothing And ctlSaveImage.Checked = True Then
            InfoSave_ImageInfo_Original(lobjImage, lobjIMAGE_ORIGINAL, lobjIMAGE_THUMBNAIL)
        End If

        lobjObservationImages.InsertUpdate("", _
        mintEntry_ID, lobjIMAGE_ID, lobjIMAGE_ORIGINAL, _
        0, lobjIMAGE_THUMBNAIL, _
        mintJournal_ID, _
        IMAGE_CREATED_DATETIME, _
        IMAGE_MODIFIED_DATETIME, _
        IMAGE_LOCATION_PATH, _
        IMAGE_LOCATION_FILE, _
        IMAGE_DISK_SIZE, _
        mobjTIME_OBSERVED, True)
        Me.mintIMAGE_ID = CInt(lobjIMAGE_ID)

        GC.Collect()
    End Sub

    ''' <summary>
    ''' Stores the full image and a 100 by 100 JPEG thumbnail in their own tables, and returns both
    ''' new keys through the ByRef arguments.
    ''' </summary>
    Public Overridable Sub InfoSave_ImageInfo_Original(ByRef robjImage As Image, ByRef robjIMAGE_ORIGINAL As Object, ByRef robjIMAGE_THUMBNAIL As Object)
        Dim ThumbData As New IO.MemoryStream()
        Dim imgThumbNail As Bitmap
        Dim arrImage() As Byte

        ' Both dimensions are fixed at 100, so a 4:3 picture is squeezed into a square rather than
        ' scaled with its aspect ratio.
        Dim lobjThumbnail As Image = robjImage.GetThumbnailImage(100, 100, Nothing, Nothing)
        lobjThumbnail.Save(ThumbData, System.Drawing.Imaging.ImageFormat.Jpeg)
        lobjThumbnail.Dispose()
        ReDim arrImage(ThumbData.Length - 1)
        ThumbData.Position = 0
        ThumbData.Read(arrImage, 0, ThumbData.Length)

        ' The thumbnail bitmap is built from the JPEG bytes, read again from their start, so what
        ' gets stored is the re-decoded JPEG. GDI+ needs ThumbData to stay open while this bitmap
        ' is in use, so both are disposed only after the thumbnail is stored.
        ThumbData.Position = 0
        imgThumbNail = New Bitmap(ThumbData)

        Dim lobjAppEntryJournalImagesOriginal As BS_DO_App_Main.TBL_APP_ENTRY_JOURNAL_IMAGES_ORIGINAL
        lobjAppEntryJournalImagesOriginal = New BS_DO_App_Main.TBL_APP_ENTRY_JOURNAL_IMAGES_ORIGINAL
        ' Each table allocates its own key, and both keys go back to the caller for the image row.
        robjIMAGE_ORIGINAL = lobjAppEntryJournalImagesOriginal.GetNextPrimaryKey()
        lobjAppEntryJournalImagesOriginal.InsertUpdate(robjIMAGE_ORIGINAL, robjImage, True)
        Dim lobjAppEntryJournalImagesThumbnail As BS_DO_App_Main.TBL_APP_ENTRY_JOURNAL_IMAGES_THUMBNAIL
        lobjAppEntryJournalImagesThumbnail = New BS_DO_App_Main.TBL_APP_ENTRY_JOURNAL_IMAGES_THUMBNAIL
        robjIMAGE_THUMBNAIL = lobjAppEntryJournalImagesThumbnail.GetNextPrimaryKey()
        lobjAppEntryJournalImagesThumbnail.InsertUpdate(robjIMAGE_THUMBNAIL, imgThumbNail, True)
        imgThumbNail.Dispose()
        ThumbData.Dispose()
    End Sub


    ''' <summary>
    ''' Writes the deer observation header for the new entry with the selected location, property
    ''' and property journal. InfoSave calls it only when it creates an entry.
    ''' </summary>
    Public Sub InfoSave_ObservationInfo()
        Dim lobjObservation As BS_DO_Wildlife.TBL_APP_ENTRY_WILDLIFE_DEER
        Dim lbolIsLogChange As Boolean
        lobjObservation = New BS_DO_Wildlife.TBL_APP_ENTRY_WILDLIFE_DEER
        lbolIsLogChange = False

        lobjObservation.InsertUpdate( _
        mintEntry_ID, _
        2, _
        mintJournal_ID, ctlPropertyAndLocation.mobjLOCATION_ID, _
        Nothing, Nothing, _
        ctlPropertyAndLocation.mobjPROPERTY_ID, _
        ctlPropertyAndLocation.mobjPROPERTY_JOURNAL_ID, _
        Nothing, Nothing, Not lbolIsLogChange)
    End Sub

    ''' <summary>
    ''' Writes the per-image deer record: the trimmed age, the gender code, the image key from
    ''' InfoSave_Image and the chosen tracking number. It then adds an antler row for bucks.
    ''' </summary>
    Public Sub InfoSave_ObservationInfo_Deer()
        Dim lbolIsLogChange As Boolean
        Dim lobjCOMMENT_ID As Object
        Dim lobjObservation As New BS_DO_Wildlife.TBL_APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS
        lbolIsLogChange = False
        lobjCOMMENT_ID = Nothing

        Dim lobjESTIMATED_AGE As Object = Me.ctlAge.Text.Trim
        Dim lobjESTIMATED_AGE_WEEKS As Object = Nothing
        Dim lobjGENDER As Object = Nothing
        Dim lobjANTLER_BC_UNOFFICIAL As Object = Nothing

        Dim lobjTrackingNo_ID As Object = Me.ctlTrackingNo.mobjTrackingNo_ID
        Dim lobjTrackingNo_JOURNAL_ID As Object = Me.ctlTrackingNo.mobjTrackingNo_JOURNAL_ID

        ' The code is the first letter of the trimmed label: Bucks and Quality Bucks both give B,
        ' Does gives D, Fawns F and Unidentifieds U. Any other first letter leaves the gender
        ' Nothing, and then no antler row is written.
        If Me.ctlSex.Text.Length >= 1 Then
            Select Case ctlSex.Text.Trim.Chars(0)
                Case "Q"c
                    lobjGENDER = "B"
                Case "B"c
                    lobjGENDER = "B"
                Case "D"c
                    lobjGENDER = "D"
                Case "F"c
                    lobjGENDER = "F"
                Case "U"c
                    lobjGENDER = "U"
            End Select
        End If

        lobjObservation.InsertUpdate( _
        lobjCOMMENT_ID, _
        mintEntry_ID, _
        lobjESTIMATED_AGE, _
        lobjESTIMATED_AGE_WEEKS, _
        lobjGENDER, _
        lobjANTLER_BC_UNOFFICIAL, _
        mintIMAGE_ID, _
        mintJournal_ID, _
        Nothing, Nothing, _
        Nothing, Nothing, _
        Nothing, Nothing, _
        lobjTrackingNo_ID, _
        lobjTrackingNo_JOURNAL_ID, Not lbolIsLogChange)

        If lobjGENDER Is Nothing = False Then
            If lobjGENDER = "B" Then
                Me.InfoSave_MI_Buck()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the antler score row for the current entry, image and journal. The lookup checks
    ''' whether such a row already exists; the last argument is False when one is found and True
    ''' otherwise.
    ''' </summary>
    Public Sub InfoSave_MI_Buck()
        Dim lbolIsLogChange As Boolean
        Dim lobjMI_BUCK As New BS_DO_Wildlife.TBL_APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_MI_BUCK
        lobjMI_BUCK.Populate(mintEntry_ID, mintIMAGE_ID, mintJournal_ID)
        lbolIsLogChange = False
        If lobjMI_BUCK.DataSet.APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_MI_BUCK.Rows.Count > 0 Then
            lbolIsLogChange = True
        End If
        Dim lobjHarvestEntry_ID As Object = Nothing
        Dim lobjHarvestImage_ID As Object = Nothing
        Dim lobjObservationJournal_ID As Object = Nothing
        Dim lobjObservationDeer_ID As Object = Nothing
        Dim lobjMIBuck_ID As Object = Nothing

        lobjMI_BUCK.InsertUpdate( _
        ctlAntler_BooneCrokett.Text.Trim, _
        Nothing, Nothing, Nothing, _
        Nothing, Nothing, _
        mintEntry_ID, lobjHarvestEntry_ID, lobjHarvestImage_ID, lobjMIBuck_ID, lobjObservationJournal_ID, lobjObservationDeer_ID, _
        mintIMAGE_ID, mintJournal_ID, Not lbolIsLogChange)
    End Sub


#End Region

#Region "Methods - InfoValid"

    ''' <summary>
    ''' The checks run in a fixed order and stop at the first failure: number observed, then sex,
    ''' then age, then the fawn age limit.
    ''' </summary>
    Public Overrides Sub InfoValid(ByVal vobjSender As Object)
        Dim lctlError As Control = Nothing
        Dim lstrMessage As String = Nothing
        If ctlNumberObserved.Text = Nothing Or Len(Trim(ctlNumberObserved.Text)) = 0 Then
            lstrMessage = "The total number of deer sighted must be entered."
            lctlError = ctlNumberObserved
        ElseIf ctlSex.Text = Nothing Or Len(Trim(ctlSex.Text)) = 0 Then
            lstrMessage = "The gender of the deer sighted must be entered."
            lctlError = ctlSex
        ElseIf ctlAge.Text = Nothing Or Len(Trim(ctlAge.Text)) = 0 Then
            lstrMessage = "The age of the deer sighted must be entered."
            lctlError = ctlAge
        ElseIf IsNumeric(ctlAge.Text) Then
            ' CInt rounds half to even. So 0.5 (the value Update_Control sets for fawns) becomes 0
            ' and passes, 1.4 becomes 1 and passes, and 1.5 becomes 2 and is rejected. A
            ' non-numeric age skips this check.
            If ctlSex.Text.Trim.ToUpper = "FAWNS" And CInt(ctlAge.Text) > 1 Then
                lstrMessage = "The age of a fawn can not be more than 1 year."
                lctlError = ctlAge

            End If
        End If
        If lstrMessage Is Nothing = False Then
            ' Focus is moved only to a control that can take it. The message is then thrown with
            ' an [INPUTERROR] prefix, and the Done or New handler passes it to HandleError.
            If lctlError.Enabled = True And lctlError.Visible = True Then
                lctlError.Focus()
            End If
            Throw New System.Exception("[INPUTERROR]" & lstrMessage)
        End If
    End Sub

#End Region

#Region "Methods - InfoRefresh"

    Public Overrides Sub InfoRefresh(ByVal vobjSender As Object)
        Me.Update_Control()
    End Sub

    ''' <summary>
    ''' Prefills age, sex and antler score from an earlier observation that carries the chosen
    ''' tracking number, skipping the row for the current entry and image.
    ''' </summary>
    Public Sub InfoRefresh_ImageInfo_TrackingInfo()
        If IsNumeric(Me.ctlTrackingNo.mobjTrackingNo_ID) = True Then
            Dim lbolHasSelected As Boolean
            lbolHasSelected = False
            Dim lobjObservationDeer As New BS_DO_Wildlife.TBL_APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS
            lobjObservationDeer.Populate(mintEntry_ID, mintIMAGE_ID, mintJournal_ID)
            If lobjObservationDeer.DataSet.APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS.Rows.Count > 0 Then
                lbolHasSelected = True
            End If
            ' Passing Nothing for entry, image and journal widens the lookup to every observation
            ' with this tracking number and tracking journal.
            lobjObservationDeer.Populate(Nothing, Nothing, Nothing, Me.ctlTrackingNo.mobjTrackingNo_ID, Me.ctlTrackingNo.mobjTrackingNo_JOURNAL_ID)
            If lobjObservationDeer.DataSet.APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS.Rows.Count > 0 Then
                Dim lrowDEERObs As BS_DO_Wildlife.DS_APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS.APP_ENTRY_WILDLIFE_DEER_OBSERVATIONSRow
                ' The loop stops at the first row that is not the current observation. Rows that
                ' are the current one are set to Nothing, so if every row matches, the variable
                ' ends as Nothing and the method exits without calling Update_Control. After
                ' InfoClear, mintIMAGE_ID is -1, so the first row is normally the one taken.
                For Each lrowDEERObs In lobjObservationDeer.DataSet.APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS.Rows
                    If Not (lrowDEERObs.ENTRY_ID = mintEntry_ID And lrowDEERObs.IMAGE_ID = mintIMAGE_ID And lrowDEERObs.JOURNAL_ID = mintJournal_ID) Then
                        Exit For
                    End If
                    lrowDEERObs = Nothing
                Next
                If lrowDEERObs Is Nothing = True Then
                    Exit Sub
                End If

                With lrowDEERObs
                    ' A null field leaves the current box contents as they are.
                    If .IsESTIMATED_AGENull = False Then
                        Me.ctlAge.Text = .ESTIMATED_AGE.ToString()
                    End If
                    If .IsGENDERNull = False Then
                        ' GENDER holds the one-letter code written by
                        ' InfoSave_ObservationInfo_Deer, not a list label, and that code is what
                        ' FindFirstMatch receives.
                        Me.ctlSex.Text = .GENDER.Trim()
                        Me.ctlSex.FindFirstMatch(Me.ctlSex.Text)
                    End If

                    Dim lobjMIBuck As New BS_DO_Wildlife.TBL_APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_MI_BUCK
                    ' The antler score is read using the earlier observation's own keys, not the
                    ' current entry's.
                    lobjMIBuck.Populate(.ENTRY_ID, .IMAGE_ID, .JOURNAL_ID)
                    If lobjMIBuck.DataSet.APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_MI_BUCK.Rows.Count > 0 Then
                        Dim drowMIBuck As BS_DO_Wildlife.DS_APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_MI_BUCK.APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_MI_BUCKRow
                        drowMIBuck = CType(lobjMIBuck.DataSet.APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_MI_BUCK.Rows(0), BS_DO_Wildlife.DS_APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_MI_BUCK.APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_MI_BUCKRow)
                        With drowMIBuck
                            If .IsANTLER_BC_UNOFFICIALNull = False Then
                                Me.ctlAntler_BooneCrokett.Text = .ANTLER_BC_UNOFFICIAL.ToString.Trim
                            End If
                        End With
                    End If
                End With
            End If
        End If

        Me.Update_Control()
    End Sub

#End Region

#Region "Methods - Update_Control"

    ''' <summary>
    ''' Sets the age field and the age button from the sex text. Fawns forces the age to 0.5 and
    ''' disables the button. Unidentifieds and a whitespace-only value also disable it. An empty
    ''' value, or any other label such as Bucks or Does, enables it.
    ''' </summary>
    Public Sub Update_Control()
        Dim lbolAgeButtonEnabled As Boolean = False
        '================================================================================
        lbolAgeButtonEnabled = False
        If ctlSex.Text.Length >= 1 Then
            If ctlSex.Text.Trim.ToUpper = "DOES" Or ctlSex.Text.Trim.ToUpper = "FAWNS" Then
                If ctlSex.Text.Trim.ToUpper = "FAWNS" Then
                    ctlAge.Text = "0.5"
                End If
            End If
            lbolAgeButtonEnabled = True
            If ctlSex.Text.Trim.ToUpper = "FAWNS" Or ctlSex.Text.Trim.ToUpper = "UNIDENTIFIEDS" Or ctlSex.Text.Trim.ToUpper = "" Then
                lbolAgeButtonEnabled = False
            End If
            ctlBtnImagesAge.Enabled = lbolAgeButtonEnabled
        Else
            ctlBtnImagesAge.Enabled = True
        End If
    End Sub
#End Region

End Class
