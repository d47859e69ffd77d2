' Steps through the image files of one folder, in sorted order, and records a deer sighting for
' each into journal and wildlife tables. The constructor and the folder button fill
' mastrFileNames, and DisplayImage shows one file and sets mintIMAGE_INDEX. The two save buttons
' wrap InfoSave in one "ENTRY" transaction. InfoSave validates the input, takes a date from the
' image, and reuses or creates a journal entry. It then writes the image row, the observation row,
' an optional buck row and a totals row, in that order. mintEntry_ID and mobjEntryDate carry over
' between images, so photos taken on the same day share one journal entry.
Imports BS_BO_App_Main.[Global]

Public Class dlgImageBulkLoader_DD
    Inherits BS_CTRL_Base.FormDialog


#Region "Private/Public Variables"

    ''' <summary>
    ''' Key of the journal entry that saves go under. It is -1 until InfoSave creates an entry, and
    ''' InfoSave resets it to -1 when the image's date differs from mobjEntryDate.
    ''' </summary>
    Public mintEntry_ID As Integer = -1
    ''' <summary>
    ''' Key of the image row written by the most recent InfoSave_Image. The deer observation and
    ''' buck rows point back to this row through it.
    ''' </summary>
    Public mintIMAGE_ID As Integer = -1
    ''' <summary>
    ''' Position in mastrFileNames of the image on screen. It stays -1 until DisplayImage first
    ''' runs, and InfoSave reads the file at this position for its metadata and fallback date.
    ''' </summary>
    Public mintIMAGE_INDEX As Integer = -1
    ''' <summary>
    ''' Journal key passed with every insert. It starts at 1 and nothing in this class changes it.
    ''' </summary>
    Public mintJournal_ID As Integer = 1
    Public mintTotal_ID As Integer = -1

    Public mobjParentForm As Form
    ''' <summary>
    ''' "yyyy-MM-dd" text of the date the current entry was created for. InfoSave compares each new
    ''' image's date to it to decide whether to start a new entry.
    ''' </summary>
    Public mobjEntryDate As Object = Nothing
    ''' <summary>
    ''' Short time text taken from the image, or from the file when the image gives none. It is
    ''' written to the image and totals rows.
    ''' </summary>
    Public mobjTIME_OBSERVED As Object = Nothing
    ''' <summary>
    ''' Full paths of every file in the chosen folder, sorted with Array.Sort's default string
    ''' comparison. No filter is applied, so non-image files are included and DisplayImage shows the
    ''' placeholder for them.
    ''' </summary>
    Public mastrFileNames() As String = Nothing

    ''' <summary>
    ''' These three flags are set to True by the matching GotFocus handlers and cleared by
    ''' InfoClear.
    ''' </summary>
    Private mbolAlreadyShowed_Age As Boolean = False
    Private mbolAlreadyShowed_Sex As Boolean = False
    Private mbolAlreadyShowed_AntlerScore As Boolean = False

    ''' <summary>
    ''' Per-user settings file that holds the last image folder across runs.
    ''' </summary>
    Private mobjINI As BS_BO_App_Main.INIFile

#End Region

#Region "Designer"

    ''' <summary>
    ''' Sets up the viewer and the fixed sex choices, opens the user's settings file, and reopens
    ''' the last folder if it still exists, showing its first file.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Me.ctlImageDisplay.FlagDisplayBestFit = True
        Me.ctlImageDisplay.FlagPerformBestFit = True

        ' The first item is blank, so the sex can be left unchosen. InfoValid still rejects it at
        ' save time.
        Call ctlSex.Items.Add("")
        Call ctlSex.Items.Add("Bucks")
        Call ctlSex.Items.Add("Does")
        Call ctlSex.Items.Add("Fawns")
        Call ctlSex.Items.Add("Quality Bucks")
        Call ctlSex.Items.Add("Unidentifieds")

        ' Settings live in <local dir>\Profiles\<Windows user name>.config. The folder is created
        ' first so that later writes have somewhere to go.
        Dim tstrINIPath As String = mobjApp.DirLocal & "\Profiles"
        If Not System.IO.Directory.Exists(tstrINIPath) Then Call System.IO.Directory.CreateDirectory(tstrINIPath)

        Me.mobjINI = New BS_BO_App_Main.INIFile
        Me.mobjINI.mstrINIFileName = System.Environment.UserName & ".config"
        Me.mobjINI.mstrINIFilePath = tstrINIPath

        Dim tstrINISection As String = "appSettings//journal//imageloader//deerobservations"
        Me.ctlDir_Images.Text = Me.mobjINI.Read(tstrINISection, "last image dir selected", "")
        ' A stored folder that no longer exists is blanked, so the dialog starts with no file
        ' list.
        If System.IO.Directory.Exists(Me.ctlDir_Images.Text) Then

            Me.mastrFileNames = System.IO.Directory.GetFiles(Me.ctlDir_Images.Text)
            Array.Sort(Me.mastrFileNames)

            Me.ctlImageDisplay.Text = "No Images to display."
            Me.ctlImageDisplay.Image = Nothing
            Call Me.ctlImageDisplay.Update_ScrollBars()

            If Not mastrFileNames Is Nothing Then
                If mastrFileNames.GetLength(0) > 0 Then
                    Call Me.DisplayImage(0)
                End If
            End If
        Else
            Me.ctlDir_Images.Text = ""
        End If

    End Sub

#End Region

#Region "Info Methods"

    ''' <summary>
    ''' The base class's answer wins. The form counts as changed otherwise only if any of the four
    ''' sighting inputs has changed.
    ''' </summary>
    Public Overrides Function InfoChanged(ByVal vobjSender As Object) As Boolean
        InfoChanged = MyBase.InfoChanged(vobjSender)
        If InfoChanged = False Then
            InfoChanged = Me.ctlNumberObserved.HasValueChanged Or Me.ctlAge.HasValueChanged Or Me.ctlAntler_BooneCrokett.HasValueChanged Or Me.ctlSex.HasValueChanged
        End If

    End Function

    ''' <summary>
    ''' Clears the per-image inputs and keys. It keeps mintEntry_ID and mobjEntryDate so the next
    ''' image can join the same journal entry.
    ''' </summary>
    Public Overrides Sub InfoClear(ByVal vobjSender As Object)

        mintIMAGE_ID = -1
        mintTotal_ID = -1
        Me.ctlAntler_BooneCrokett.Text = ""
        Me.ctlAge.Text = ""
        Me.ctlNumberObserved.Text = ""
        Me.ctlSex.Text = ""
        mbolAlreadyShowed_Age = False
        mbolAlreadyShowed_Sex = False
        mbolAlreadyShowed_AntlerScore = False

    End Sub

    Public Overrides Sub InfoRefresh(ByVal vobjSender As Object)

        Call Me.Update_Control()

    End Sub

    ''' <summary>
    ''' InfoValid throws on bad input before any row is written, so a failed validation leaves the
    ''' database untouched.
    ''' </summary>
    Public Overrides Sub InfoSave(ByVal vobjSender As Object)
        MyBase.InfoSave(vobjSender)
        Call Me.InfoValid(vobjSender)

        Dim tbolIsUpdate As Boolean = False

        Dim tobjSEX As Object = Nothing

        tbolIsUpdate = False

        ' A blank sex is stored as Nothing, not an empty string. InfoValid has already refused a
        ' blank value, so this mainly guards the case where that check is changed.
        If Me.ctlSex.Text.Length >= 1 Then
            tobjSEX = Me.ctlSex.Text.Trim
        End If

        Dim tobjImage As Image = Me.ctlImageDisplay.Image
        Dim tobjTimeStamp As Object

        ' Both the time and the date are reset, so a date left over from the previous image can
        ' never be reused.
        mobjTIME_OBSERVED = Nothing
        tobjTimeStamp = Nothing
        ' The date comes from the image's DTOrig value first. If reading that throws, it comes
        ' from the DateTime value, and if that throws too, from the file's creation time. If
        ' IsDate just returns False, no fallback runs and the date stays Nothing.
        If Not tobjImage Is Nothing Then

            Dim objImageInfo As BS_BO_Image_Info.Info = Nothing
            Try
                objImageInfo = New BS_BO_Image_Info.Info(tobjImage)
            Catch
            End Try

            If Not objImageInfo Is Nothing Then
                Try
                    If IsDate(objImageInfo.DTOrig) Then
                        mobjTIME_OBSERVED = objImageInfo.DTOrig.ToShortTimeString
                        tobjTimeStamp = objImageInfo.DTOrig.ToString("yyyy-MM-dd")
                    End If
                Catch ex As Exception
                    Try
                        mobjTIME_OBSERVED = CDate(objImageInfo.DateTime).ToShortTimeString
                        tobjTimeStamp = CDate(objImageInfo.DateTime).ToString("yyyy-MM-dd")
                    Catch exIn As Exception
                        Try
                            Dim tobjFI As New System.IO.FileInfo(mastrFileNames(mintIMAGE_INDEX).ToString)
                            mobjTIME_OBSERVED = tobjFI.CreationTime.ToShortTimeString
                            tobjTimeStamp = tobjFI.CreationTime.ToString("yyyy-MM-dd")
                        Catch exINNER As Exception
                        End Try
                    End Try
                End Try
            End If
        End If

        ' Example: two photos from the same day give the same "yyyy-MM-dd" text and keep the
        ' entry. A photo from the next day forces a new entry, and so does one with no readable
        ' date unless the stored date is also Nothing.
        If tobjTimeStamp <> mobjEntryDate Then
            mintEntry_ID = -1
        End If

        ' A new entry gets the next key for the journal, a fixed title, the image's date, and the
        ' current time in both timestamp arguments. The per-entry deer row from
        ' InfoSave_ObservationInfo is added only at this point, so it is written once per entry,
        ' not once per image.
        If mintEntry_ID < 0 Then
            Dim objEntry As New BS_DO_App_Main.TBL_APP_ENTRY_JOURNAL
            mintEntry_ID = objEntry.GetNextPrimaryKey(mintJournal_ID)

            mobjEntryDate = tobjTimeStamp
            tbolIsUpdate = False
            Call objEntry.InsertUpdate(Now.ToString("yyyy-MM-dd HH:mm:ss"), Now.ToString("yyyy-MM-dd HH:mm:ss"), tobjTimeStamp, "AutoLoaded Whitetail Observation", 0, mintEntry_ID, 0, mintJournal_ID, "", 4, Not tbolIsUpdate)

            Call InfoSave_ObservationInfo()
        End If

        ' The image row must come before the observation row, because
        ' InfoSave_ObservationInfo_Deer and InfoSave_MI_Buck read the key it sets in mintIMAGE_ID.
        Call InfoSave_Image()
        Call InfoSave_ObservationInfo_Deer()

        ' Each save adds a new totals row under the entry, with its key taken fresh from
        ' GetNextPrimaryKey. Several images in one entry therefore give several totals rows.
        Dim objTotal As New BS_DO_Wildlife.TBL_APP_ENTRY_WILDLIFE_DEER__TOTALS
        mintTotal_ID = objTotal.GetNextPrimaryKey(mintEntry_ID, mintJournal_ID)

        tbolIsUpdate = False
        Call objTotal.InsertUpdate(Me.ctlAge.Text, mintEntry_ID, tobjSEX, mintJournal_ID, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Me.ctlNumberObserved.Text, mobjTIME_OBSERVED, mintTotal_ID, Not tbolIsUpdate)

    End Sub

    ''' <summary>
    ''' Writes one image row for the current file, holding its name, folder, size in bytes and its
    ''' creation and write times. The stored picture and thumbnail keys are filled only when
    ''' ctlSaveImage is checked. Otherwise they stay Nothing.
    ''' </summary>
    Private Sub InfoSave_Image()
        Dim strBuffer As New System.IO.MemoryStream

        Dim objImage As Image = Me.ctlImageDisplay.Image
        Dim tobjImage As Image
        Dim tobjImageBytes As Object
        Dim tobjIMAGE_SOURCE As Object

        Dim objImageInfo As BS_DO_App_Main.TBL_APP_ENTRY_JOURNAL_IMAGES = New BS_DO_App_Main.TBL_APP_ENTRY_JOURNAL_IMAGES
        ' The key is scoped to the entry and journal, so image keys are counted per entry.
        Dim tobjIMAGE_ID As Object = objImageInfo.GetNextPrimaryKey(mintEntry_ID, mintJournal_ID)

        ' mintIMAGE_INDEX must point at a valid file here. DisplayImage sets it whenever a file is
        ' shown.
        Dim objFileInfo As New System.IO.FileInfo(mastrFileNames(mintIMAGE_INDEX))

        Dim tobjDateCreated As Object
        Dim tobjDateModified As Object
        Dim tobjLocation As Object
        Dim tobjName As Object
        Dim tobjSize As Object

        If Not objFileInfo Is Nothing Then
            tobjDateCreated = objFileInfo.CreationTime.ToString("yyyy-MM-dd HH:mm:ss")
            tobjDateModified = objFileInfo.LastWriteTime.ToString("yyyy-MM-dd HH:mm:ss")
            tobjLocation = objFileInfo.DirectoryName
            tobjName = objFileInfo.Name
            tobjSize = objFileInfo.Length

        Else

            If Not objImage Is Nothing Then
                Call objImage.Save(strBuffer, Imaging.ImageFormat.Jpeg)

                If Not strBuffer Is Nothing Then
                    tobjSize = strBuffer.Length \ 3
                End If
            End If
        End If

        Dim tobjIMAGE_ORIGINAL As Object = Nothing
        Dim tobjIMAGE_THUMBNAIL As Object = Nothing

        If Not objImage Is Nothing And Me.ctlSaveImage.Checked = True Then
            Call InfoSave_ImageInfo_Original(objImage, tobjIMAGE_ORIGINAL, tobjIMAGE_THUMBNAIL)
        End If

        Call objImageInfo.InsertUpdate("", mintEntry_ID, tobjIMAGE_ID, tobjIMAGE_ORIGINAL, 0, tobjIMAGE_THUMBNAIL, mintJournal_ID, tobjDateCreated, tobjDateModified, tobjLocation, tobjName, tobjSize, mobjTIME_OBSERVED, True)
        mintIMAGE_ID = tobjIMAGE_ID

        GC.Collect()

    End Sub

    ''' <summary>
    ''' Stores the full image and a 100x100 thumbnail in their own tables. The two new keys are
    ''' handed back through the ByRef arguments so the image row can refer to them.
    ''' </summary>
    Public Overridable Sub InfoSave_ImageInfo_Original(ByRef robjImage As Image, ByRef robjIMAGE_ORIGINAL As Object, ByRef robjIMAGE_THUMBNAIL As Object)

        Dim objBuffer As New System.IO.MemoryStream
        Dim tobjImageThumbNail As Image
        Dim tbytImageThumbNail() As Byte

        ' GetThumbnailImage stretches to exactly 100 by 100 and does not keep the aspect ratio.
        ' The result is encoded as JPEG into objBuffer, and that JPEG becomes the stored
        ' thumbnail.
        Dim tobjThumbNail As Image = robjImage.GetThumbnailImage(100, 100, Nothing, Nothing)
        Call tobjThumbNail.Save(objBuffer, Imaging.ImageFormat.Jpeg)
        Call tobjThumbNail.Dispose()
        ReDim tbytImageThumbNail(objBuffer.Length() - 1)
        objBuffer.Position = 0
        objBuffer.Read(tbytImageThumbNail, 0, objBuffer.Length)

        ' A Bitmap built from a stream needs that stream left open for as long as the Bitmap
        ' lives, so objBuffer is disposed only after the thumbnail is stored. The Bitmap is read
        ' from the start of the stream.
        objBuffer.Position = 0
        tobjImageThumbNail = New Bitmap(objBuffer)

        Dim objIO_IMAGE As New BS_DO_App_Main.TBL_APP_ENTRY_JOURNAL_IMAGES_ORIGINAL
        ' The original is stored as the Image object passed in, not as the JPEG bytes.
        robjIMAGE_ORIGINAL = objIO_IMAGE.GetNextPrimaryKey
        Call objIO_IMAGE.InsertUpdate(robjIMAGE_ORIGINAL, robjImage, True)

        Dim objIO_IMAGE_THUMBNAIL As New BS_DO_App_Main.TBL_APP_ENTRY_JOURNAL_IMAGES_THUMBNAIL
        robjIMAGE_THUMBNAIL = objIO_IMAGE_THUMBNAIL.GetNextPrimaryKey
        Call objIO_IMAGE_THUMBNAIL.InsertUpdate(robjIMAGE_THUMBNAIL, tobjImageThumbNail, True)
        Call tobjImageThumbNail.Dispose()
        Call objBuffer.Dispose()

    End Sub

    ''' <summary>
    ''' Writes the per-entry deer row under mintEntry_ID, passing 2 as the second argument and
    ''' Nothing for the remaining details. InfoSave calls it only right after it creates a new
    ''' entry.
    ''' </summary>
    Public Sub InfoSave_ObservationInfo()
        Dim tbolIsUpdate As Boolean = False

        Dim objDeerObs As New BS_DO_Wildlife.TBL_APP_ENTRY_WILDLIFE_DEER
        tbolIsUpdate = False

        Call objDeerObs.InsertUpdate(mintEntry_ID, 2, mintJournal_ID, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Not tbolIsUpdate)

    End Sub

    ''' <summary>
    ''' Writes one deer observation row for the current image, linked to the entry and to
    ''' mintIMAGE_ID. It carries the trimmed age text and a one-letter gender code.
    ''' </summary>
    Public Sub InfoSave_ObservationInfo_Deer()
        Dim tbolIsUpdate As Boolean = False

        Dim objDeer As New BS_DO_Wildlife.TBL_APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS
        tbolIsUpdate = False
        Dim tobjCOMMENT_ID As Object = Nothing

        Dim tobjESTIMATED_AGE As Object = Me.ctlAge.Text.Trim
        Dim tobjESTIMATED_AGE_WEEKS As Object = Nothing
        Dim tobjGENDER As Object = Nothing
        Dim tobjANTLER_BC_UNOFFICIAL As Object = Nothing

        Dim tobjTRACKINGNO_ID As Object = Nothing
        Dim tobjTRACKINGNO_JOURNAL_ID As Object = Nothing

        ' The code is the first letter of the trimmed sex text. "Bucks" and "Quality Bucks" both
        ' give "B", "Does" gives "D", "Fawns" gives "F" and "Unidentifieds" gives "U", and any
        ' other letter leaves it Nothing. InfoValid has already rejected an all-space value, which
        ' would give an empty string to ToCharArray(0, 1).
        If Me.ctlSex.Text.Length >= 1 Then
            Select Case Me.ctlSex.Text.Trim.ToCharArray(0, 1)(0)
                Case "B"c, "Q"c
                    tobjGENDER = "B"
                Case "D"c
                    tobjGENDER = "D"
                Case "U"c
                    tobjGENDER = "U"
                Case "F"c
                    tobjGENDER = "F"
            End Select
        End If

        Call objDeer.InsertUpdate(tobjCOMMENT_ID, mintEntry_ID, tobjESTIMATED_AGE, tobjESTIMATED_AGE_WEEKS, tobjGENDER, tobjANTLER_BC_UNOFFICIAL, mintIMAGE_ID, mintJournal_ID, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, tobjTRACKINGNO_ID, tobjTRACKINGNO_JOURNAL_ID, Not tbolIsUpdate)

        ' Only buck sightings, including quality bucks, get an extra buck row holding the antler
        ' score.
        If tobjGENDER Is Nothing Then Exit Sub

        If tobjGENDER = "B" Then
            Call InfoSave_MI_Buck()
        End If

    End Sub

    ''' <summary>
    ''' Looks up an existing buck row for this entry, image and journal. Finding one sets
    ''' tbolIsUpdate, so InsertUpdate gets False as its last argument instead of True. The trimmed
    ''' antler score text goes in the first argument.
    ''' </summary>
    Public Sub InfoSave_MI_Buck()
        Dim tbolIsUpdate As Boolean = False

        Dim objDeerMI As New BS_DO_Wildlife.TBL_APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_MI_BUCK
        Call objDeerMI.Populate(mintEntry_ID, mintIMAGE_ID, mintJournal_ID)

        tbolIsUpdate = False
        If objDeerMI.DataSet.APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_MI_BUCK.Rows.Count > 0 Then
            tbolIsUpdate = True
        End If

        Dim tobjHARVEST_ENTRY_ID As Object = Nothing
        Dim tobjHARVEST_IMAGE_ID As Object = Nothing
        Dim tobjOBSERVATION_JOURNAL_ID As Object = Nothing
        Dim tobjOBSERVATION_DEER_ID As Object = Nothing
        Dim tobjMI_BUCK_ID As Object = Nothing

        Call objDeerMI.InsertUpdate(Me.ctlAntler_BooneCrokett.Text.Trim, Nothing, Nothing, Nothing, Nothing, Nothing, mintEntry_ID, tobjHARVEST_ENTRY_ID, tobjHARVEST_IMAGE_ID, tobjMI_BUCK_ID, tobjOBSERVATION_JOURNAL_ID, tobjOBSERVATION_DEER_ID, mintIMAGE_ID, mintJournal_ID, Not tbolIsUpdate)

    End Sub

#End Region

#Region "Control Methods"

    ''' <summary>
    ''' Checks the inputs in order: the number seen, then sex, then age, then the fawn age limit.
    ''' Only the first failure is reported. It is thrown as an exception with an "[INPUTERROR]"
    ''' prefix, which the save handlers pass to mobjApp.HandleError.
    ''' </summary>
    Public Overrides Sub InfoValid(ByVal vobjSender As Object)
        Dim tobjErrorCtl As Control
        Dim tstrError As String = Nothing

        If Me.ctlNumberObserved.Text = Nothing Or Len(Trim(Me.ctlNumberObserved.Text)) = 0 Then
            tstrError = "The total number of deer sighted must be entered."
            tobjErrorCtl = Me.ctlNumberObserved
        ElseIf Me.ctlSex.Text = Nothing Or Len(Trim(Me.ctlSex.Text)) = 0 Then
            tstrError = "The gender of the deer sighted must be entered."
            tobjErrorCtl = Me.ctlSex
        ElseIf Me.ctlAge.Text = Nothing Or Len(Trim(Me.ctlAge.Text)) = 0 Then
            tstrError = "The age of the deer sighted must be entered."
            tobjErrorCtl = Me.ctlAge
        ElseIf IsNumeric(Me.ctlAge.Text) Then
            If Me.ctlSex.Text.Trim.ToUpper = "FAWNS" And CInt(Me.ctlAge.Text) > 1 Then
                tstrError = "The age of a fawn can not be more than 1 year."
                tobjErrorCtl = Me.ctlAge
            End If
        End If

        If tstrError <> Nothing Then
            ' Focus moves to the failing input only when it can take focus. The exception is
            ' thrown either way.
            If tobjErrorCtl.Enabled = True And tobjErrorCtl.Visible = True Then
                Call tobjErrorCtl.Focus()
            End If
            Throw New Exception("[INPUTERROR]" & tstrError)
        End If

    End Sub

    ''' <summary>
    ''' Sets the age button from the chosen sex. Choosing "Fawns" also fills the age with 0.5. The
    ''' button is turned off for Fawns, Unidentifieds and an all-space value, and left on for every
    ''' other choice and for empty text.
    ''' </summary>
    Public Sub Update_Control()
        Dim tbolAgeButtonEnabled As Boolean = False

        tbolAgeButtonEnabled = False
        If Me.ctlSex.Text.Length >= 1 Then
            If Me.ctlSex.Text.Trim.ToUpper = "DOES" Or Me.ctlSex.Text.Trim.ToUpper = "FAWNS" Then
                If Me.ctlSex.Text.Trim.ToUpper = "FAWNS" Then
                    Me.ctlAge.Text = "0.5"
                End If
            End If
            tbolAgeButtonEnabled = True
            ' Example: a text of a single space has length 1 but trims to "", so this branch turns
            ' the age button off.
            If Me.ctlSex.Text.Trim.ToUpper = "FAWNS" Or Me.ctlSex.Text.Trim.ToUpper = "UNIDENTIFIEDS" Or Me.ctlSex.Text.Trim.ToUpper = "" Then
                tbolAgeButtonEnabled = False
            End If
            Me.ctlBtnImagesAge.Enabled = tbolAgeButtonEnabled
        Else
            Me.ctlBtnImagesAge.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' The Exit Sub inside Try still runs Finally, so focusing the input always sets the flag and
    ''' does nothing else.
    ''' </summary>
    Private Sub ctlAge_GotFocus(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlAge.GotFocus
        Try

            Exit Sub

        Catch ex As Exception
            Call mobjApp.HandleError(ex, Me)
        Finally
            mbolAlreadyShowed_Age = True
        End Try
    End Sub

    ''' <summary>
    ''' Shows the antler score picker. The score text is copied into the input only when the picker
    ''' returns a value, so cancelling leaves the old score in place.
    ''' </summary>
    Private Sub ctlBtnImagesAntlerScore_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlBtnImagesAntlerScore.Click
        Try
            Dim objImageSelection As New BS_CO_Wildlife_Deer.dlgSelectionImageAntlerScore
            Call objImageSelection.ShowDialog(Me)

            If Not objImageSelection.mobjValue Is Nothing Then
                Me.ctlAntler_BooneCrokett.Text = objImageSelection.mobjValue.ToString
            End If

            Call objImageSelection.Dispose()
            objImageSelection = Nothing

        Catch ex As Exception
            Call mobjApp.HandleError(ex, Me)
        Finally
        End Try
    End Sub

    Private Sub ctlAntler_BooneCrokett_GotFocus(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlAntler_BooneCrokett.GotFocus
        Try

            Exit Sub

        Catch ex As Exception
            Call mobjApp.HandleError(ex, Me)
        Finally
            mbolAlreadyShowed_AntlerScore = True
        End Try

    End Sub

    ''' <summary>
    ''' The file list and folder text are cleared before the result is checked, so cancelling the
    ''' picker leaves no files loaded. The folder is saved to the settings file only on OK.
    ''' </summary>
    Private Sub ctlBtn_DirImages_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlBtn_DirImages.Click
        Try
            Dim drResult As System.Windows.Forms.DialogResult = Me.ctlFolderBrowserDialog.ShowDialog(Me)
            mastrFileNames = Nothing
            Me.ctlDir_Images.Text = ""

            If drResult = Windows.Forms.DialogResult.OK Then
                Me.ctlDir_Images.Text = Me.ctlFolderBrowserDialog.SelectedPath
                mastrFileNames = System.IO.Directory.GetFiles(Me.ctlFolderBrowserDialog.SelectedPath)
                Array.Sort(mastrFileNames)

                Dim tstrINISection As String = "appSettings//journal//imageloader//deerobservations"
                Call Me.mobjINI.Write(tstrINISection, "last image dir selected", Me.ctlDir_Images.Text)

            End If

            Me.ctlImageDisplay.Text = "No Images to display."
            Me.ctlImageDisplay.Image = Nothing
            Call Me.ctlImageDisplay.Update_ScrollBars()

            If Not mastrFileNames Is Nothing Then
                If mastrFileNames.GetLength(0) > 0 Then
                    Call Me.DisplayImage(0)
                End If
            End If

            ' The image panel is enabled and the folder panel disabled whether or not a folder was
            ' chosen.
            Me.ctlImageInfo.Enabled = True
            Me.ctlImageDirInfo.Enabled = False

        Catch ex As Exception
            Call mobjApp.HandleError(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' If the untrimmed sex text starts with "D", the age picker is told the deer is not a buck.
    ''' Any other start leaves the picker at its own default.
    ''' </summary>
    Private Sub ctlBtnImagesAge_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlBtnImagesAge.Click
        Try
            Dim objImageSelection As New BS_CO_Wildlife_Deer.dlgSelectionImageAge
            If Me.ctlSex.Text.ToString.Length > 0 Then
                If Me.ctlSex.Text.ToString.Chars(0) = "D" Then
                    objImageSelection.mbolGender_Buck = False
                End If
            End If
            Call objImageSelection.ShowDialog(Me)

            If Not objImageSelection.mobjValue Is Nothing Then
                Me.ctlAge.Text = objImageSelection.mobjValue.ToString
            End If

            Call objImageSelection.Dispose()
            objImageSelection = Nothing

        Catch ex As Exception
            Call mobjApp.HandleError(ex, Me)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Choosing Does or Fawns from the picker also unchecks ctlSaveImage. For those choices
    ''' InfoSave_Image then stores no picture or thumbnail unless the box is checked again.
    ''' </summary>
    Private Sub ctlBtnImagesSex_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlBtnImagesSex.Click
        Try
            Dim objImageSelection As New BS_CO_Wildlife_Deer.dlgSelectionImageSex
            Call objImageSelection.ShowDialog(Me)

            If Not objImageSelection.mobjValue Is Nothing Then
                Me.ctlSex.Text = objImageSelection.mobjValue.ToString
                If Me.ctlSex.Text.Trim.ToUpper = "DOES" Or Me.ctlSex.Text.Trim.ToUpper = "FAWNS" Then
                    Me.ctlSaveImage.Checked = False
                End If
            End If

            Call objImageSelection.Dispose()
            objImageSelection = Nothing

        Catch ex As Exception
            Call mobjApp.HandleError(ex, Me)
        Finally
        End Try
    End Sub

    Private Sub ctlSex_GotFocus(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlSex.GotFocus
        Try
            Exit Sub

        Catch ex As Exception
            Call mobjApp.HandleError(ex, Me)
        Finally
            mbolAlreadyShowed_Sex = True
        End Try
    End Sub

    Private Sub ctlEnterDone_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlEnterDone.Click
        ' InfoSave can change the entry key and date before it fails. These copies let the catch
        ' put them back, so a rolled-back entry is not reused by the next save.
        Dim tintEntry_ID As Integer = mintEntry_ID
        Dim tobjEntryDate As Object = mobjEntryDate
        Try
            ' All rows for one image are written in a single "ENTRY" transaction. Any failure
            ' rolls every row back, the entry the save found stays the current one, and the index
            ' only advances after the commit.
            mobjConnection.Database.TransactionBegin("ENTRY")

            Call Me.InfoSave(Me)

            Call mobjConnection.Database.TransactionCommit("ENTRY")

            ' After a commit the form is cleared and the next file is shown. Past the last file
            ' the index runs beyond the array, and DisplayImage's catch then shows the
            ' placeholder.
            Call Me.InfoClear(Me)

            mintIMAGE_INDEX += 1
            Call DisplayImage(mintIMAGE_INDEX)

        Catch ex As Exception
            Call mobjConnection.Database.TransactionRollback("ENTRY")
            mintEntry_ID = tintEntry_ID
            mobjEntryDate = tobjEntryDate
            Call mobjApp.HandleError(ex, Me)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Saves the current inputs the same way as the Done button, but stays on the same image so
    ''' another sighting can be recorded for it.
    ''' </summary>
    Public Sub ctlEnterNew_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlEnterNew.Click
        Dim tintEntry_ID As Integer = mintEntry_ID
        Dim tobjEntryDate As Object = mobjEntryDate

        Try

            mobjConnection.Database.TransactionBegin("ENTRY")

            Call Me.InfoSave(Me)

            Call mobjConnection.Database.TransactionCommit("ENTRY")

            ' Drops the item at position 1 of the base class's Values list when there are at least
            ' two items, then clears the inputs and refreshes the age button.
            If Me.Values.Count >= 2 Then
                Call Me.Values.RemoveAt(1)
            End If
            Call InfoClear(Me)
            Call InfoRefresh(Me)
            Me.mbolAlreadyShowed_Age = False
            Me.mbolAlreadyShowed_Sex = False

        Catch ex As Exception
            Call mobjConnection.Database.TransactionRollback("ENTRY")
            mintEntry_ID = tintEntry_ID
            mobjEntryDate = tobjEntryDate
            Call mobjApp.HandleError(ex, Me)
        Finally
        End Try

    End Sub

    Private Sub ctlGotoImageFirst_Click(ByVal vobjSender As Object, ByVal vobjE As System.EventArgs) Handles ctlGotoImageFirst.Click
        Try
            If Not mastrFileNames Is Nothing Then
                If mastrFileNames.GetLength(0) > 0 Then
                    Call Me.DisplayImage(0)
                End If
            End If
        Catch ex As Exception
            Call mobjApp.HandleError(ex, Me)
        Finally
        End Try
    End Sub

    Private Sub ctlGotoImageLast_Click(ByVal vobjSender As Object, ByVal vobjE As System.EventArgs) Handles ctlGotoImageLast.Click
        Try
            If Not mastrFileNames Is Nothing Then
                If mastrFileNames.GetLength(0) > 0 Then
                    Call Me.DisplayImage(mastrFileNames.GetLength(0) - 1)
                End If
            End If
        Catch ex As Exception
            Call mobjApp.HandleError(ex, Me)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Moves forward only while a next file exists. The previous button below relies on
    ''' DisplayImage's own check for an empty list.
    ''' </summary>
    Private Sub ctlGotoImageNext_Click(ByVal vobjSender As Object, ByVal vobjE As System.EventArgs) Handles ctlGotoImageNext.Click
        Try
            If Not mastrFileNames Is Nothing Then
                If mintIMAGE_INDEX + 1 < mastrFileNames.GetLength(0) Then
                    Call Me.DisplayImage(mintIMAGE_INDEX + 1)
                End If
            End If
        Catch ex As Exception
            Call mobjApp.HandleError(ex, Me)
        Finally
        End Try
    End Sub

    Private Sub ctlGotoImagePrevious_Click(ByVal vobjSender As Object, ByVal vobjE As System.EventArgs) Handles ctlGotoImagePrevious.Click
        Try
            If mintIMAGE_INDEX > 0 Then
                Call Me.DisplayImage(mintIMAGE_INDEX - 1)
            End If
        Catch ex As Exception
            Call mobjApp.HandleError(ex, Me)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' The image panel opens only once the folder typed or chosen actually exists. Otherwise the
    ''' user is told and nothing changes.
    ''' </summary>
    Private Sub ctlSetInformation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctlSetInformation.Click
        Try

            If Not System.IO.Directory.Exists(Me.ctlDir_Images.Text) Then
                MsgBox("You must first specify the directory the images are in.")
                Exit Sub
            End If

            Me.ctlImageInfo.Enabled = True
            Me.ctlImageDirInfo.Enabled = False

        Catch ex As Exception
            Call mobjApp.HandleError(ex, Me)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Both the sex input's save event and a change of its selection refresh the age button.
    ''' </summary>
    Private Sub ctlSex_InfoSave(ByVal vobjSender As Object) Handles ctlSex.InfoSave
        Try
            Call Me.Update_Control()
        Catch ex As Exception
            Call mobjApp.HandleError(ex, Me)
        Finally
        End Try
    End Sub

    Private Sub ctlSex_SelectedValueChanged(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlSex.SelectedValueChanged
        Try
            Call Me.Update_Control()
        Catch ex As Exception
            Call mobjApp.HandleError(ex, Me)
        Finally
        End Try
    End Sub

#End Region

#Region "Display Methods"

    ''' <summary>
    ''' Shows the file at vintIndex and records that index. The counter is 1-based, so index 4 of 12
    ''' files reads "Image 5 of 12". A file that cannot be loaded, or an index outside the list,
    ''' shows the "NoImageAvailable.bmp" resource embedded in the assembly instead.
    ''' </summary>
    Private Sub DisplayImage(ByVal vintIndex As Integer)
        If Not mastrFileNames Is Nothing Then
            If mastrFileNames.GetLength(0) > 0 Then
                Me.ctlImageIndicator.Text = "Image " & (vintIndex + 1).ToString("###") & " of " & (mastrFileNames.GetLength(0)).ToString("###")
                mintIMAGE_INDEX = vintIndex
                Dim tobjImageShown As Image = Me.ctlImageDisplay.Image
                Try
                    ' Image.FromFile keeps the file locked while the Image is in use, so the image
                    ' shown before is disposed once another one is shown.
                    Me.ctlImageDisplay.Image = System.Drawing.Image.FromFile(mastrFileNames(vintIndex).ToString)
                Catch
                    Dim tobjExecutingAsm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
                    Dim tstrmResource As System.IO.Stream = tobjExecutingAsm.GetManifestResourceStream("App_Main.NoImageAvailable.bmp")
                    If Not tstrmResource Is Nothing Then
                        Dim tobjImageMissing As New Bitmap(tstrmResource)
                        If Not tobjImageMissing Is Nothing Then
                            Me.ctlImageDisplay.Image = tobjImageMissing
                            Me.ctlImageDisplay.Refresh()
                        End If
                    End If
                End Try
                ' The old image is disposed only when it is no longer the one on screen. This
                ' covers the case where the resource is missing and the display keeps the old
                ' image.
                If Not tobjImageShown Is Nothing And Not tobjImageShown Is Me.ctlImageDisplay.Image Then
                    Call tobjImageShown.Dispose()
                End If

                Call Me.ctlImageDisplay.Update_ScrollBars()

            End If
        End If
    End Sub

#End Region

End Class
