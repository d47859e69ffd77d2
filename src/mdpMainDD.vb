' Shows a journal's images as a two-page photo album. Two grids of picture boxes sit on either
' side of a binder and are filled one spread at a time from a criteria-filtered image query, with
' paging, printing, searching, bulk loading and opening the journal entry behind an image.
' CreatePictureControls sizes and builds the grids, and InfoRefresh counts the matching images and
' fills the boxes through DataSetOfImages, GetImages_InRange and DataSetRowValues. Update_Control
' then sets the page buttons and labels. The saved criteria, the page number, the reverse and
' refresh-only flags and the first and last boxes are shared by these steps, and each filled box
' keeps its image id and entry id in Values, which paging uses as its anchor and clicks use to
' find the entry. Startup finds the database folder, runs the setup steps, loads registration data
' and makes sure journal 1 exists before the first refresh, while InfoSave writes registration and
' journal data back.
Imports BS_BO_App_Main

Public Class mdpMainDD
	Inherits BS_CTRL_Base.Form

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

#Region "Declarations"

    '------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    ' Used for Menubar
    '------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public mintJournal_ID As Integer

    '------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    ' Specfic to picture boxes and images control
    '------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Private mbolRefreshOnly As Boolean = True
    ''' <summary>
    ''' Set to True only by Previous. InfoRefresh then fills the boxes from the last one backwards.
    ''' DataSetOfImages passes it to the query and clears it again on the next plain refresh, so a
    ''' reload after Previous shows the boxes in normal order.
    ''' </summary>
    Private mbolReverseOrderBy As Boolean = False
    Protected mintImage_TopLeft As Integer = -1
    Protected mintImage_BottomRight As Integer = -1
    ''' <summary>
    ''' Index of the spread being shown, counted from 0, where one spread is both grids. A value of
    ''' -1 asks InfoRefresh to start again at the first spread and becomes 0 there. The paging
    ''' buttons move it by one, and Update_Control derives the labels and button states from it.
    ''' </summary>
    Protected mintPage_No As Integer = -1
    ''' <summary>
    ''' Number of images that match the journal and the saved criteria, taken from GetImages_Count.
    ''' It is -1 until the first refresh that finds a journal id, and 0 when nothing matches.
    ''' </summary>
    Protected mintImage_Total As Integer = -1
    ''' <summary>
    ''' These product strings are filled by InfoRefresh_AppData and InfoRefresh_ProductType from the
    ''' INI file and the registration tables. InfoSave_AppData writes some of them back.
    ''' </summary>
    Private mstrProduct_DateTime As String = ""
    Private mstrProduct_DB_Version As String = ""
    ''' <summary>
    ''' Set only when the GUID read from the INI file matches a REGISTERED_PRODUCT row, so an empty
    ''' value means no registration was found, and CheckForProductActivation tests exactly that.
    ''' InfoSave_AppData keys its row on this value and writes it back to the INI file.
    ''' </summary>
    Private mstrProduct_GUID As String = ""
    Private mstrProduct_Trial_NoDays As String = ""
    Private mstrProduct_Type As String = ""
    Private mstrWebSite_UserID As String = ""

    '------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    ' Used for resizing the picture boxes on the form
    '------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Protected mintControl_Total As Integer = 20
    ' The number of boxes wanted on each page; CreatePictureControls caps it by what fits.
    Private Const mintControl_PerPage As Integer = 20
    ''' <summary>
    ''' Created on Load only when the form is an MDI child. The Activated handler adds its items
    ''' each time the form becomes active, so a stand-alone form has no menu bar.
    ''' </summary>
    Public mobjStandardMenuBar As BS_CO_Standard.MenuBar
    ''' <summary>
    ''' The top-left box of the left grid and the bottom-right box of the right grid, captured while
    ''' CreatePictureControls builds the boxes. DataSetOfImages reads their Values (image id at 0,
    ''' entry id at 1) as the anchor for Previous and Next, so they must be captured again every
    ''' time the boxes are rebuilt.
    ''' </summary>
    Private mobjPictureBox_First As BS_CTRL_Base.PictureBox
    Private mobjPictureBox_Last As BS_CTRL_Base.PictureBox

    'Save the last search/refresh criteria
    'Don't define them...
    Public mobjValue_AGE
    ''' <summary>
    ''' These criteria are declared without a type, so they are Object and stay Nothing until the
    ''' first accepted search. The same set goes to the count query, the range query and the photo
    ''' album report, so the screen, its page totals and the printout all use one filter.
    ''' </summary>
    Public mobjValue_ANTLERSCORE_MAX
    Public mobjValue_ANTLERSCORE_MIN
    Public mobjValue_DateStart
    Public mobjValue_DateEnd
    Public mobjValue_TypeEntry
    Public mobjValue_LOCATION_ID
    Public mobjValue_PERSON_ID
    Public mobjValue_PERSON_JOURNAL_ID
    Public mobjValue_PROPERTY_ID
    Public mobjValue_PROPERTY_JOURNAL_ID
    Public mobjValue_SEX
    Public mobjValue_TRACKINGNO_ID
    Public mobjValue_TRACKINGNO_JOURNAL_ID
    Public mobjValue_WILDLIFETYPE_ID
    Public mobjValue_WILDLIFETYPE_JOURNAL_ID

#End Region

#Region "Window Event Procedures and Methods/Functions"

#Region "Common Methods/Functions/Procedures"

    '----------------------------------------------------------------------------------------------------
    ' Description   : Refresh Data
    '----------------------------------------------------------------------------------------------------
    Public Overrides Sub InfoRefresh(ByVal vobjSender As Object)
        ' The progress dialog is created before the Try so the Catch can close it before
        ' rethrowing. It is shown only when a journal id is present, and otherwise it stays
        ' hidden.
        Dim objDlg As New BS_COMM_DIALOGS.DlgProgressIndicator
        Try
            ' Values(0) carries the journal id. With no values, or a Nothing first value, the
            ' boxes are left as they are, and only the buttons and labels are updated from the
            ' current state.
            If Me.Values.Count >= 1 AndAlso Me.Values(0) IsNot Nothing Then
                Me.mintJournal_ID = Me.Values(0)


                '-----------------------------------------------------
                ' Localize Variables
                '-----------------------------------------------------
                Dim objDataSet As New DataSet


                '-----------------------------------------------------
                ' Set Wait Cursor
                '-----------------------------------------------------
                objDlg.ctlMessageInfo.Text = "Please wait while the images are loaded."
                objDlg.TopMost = True
                objDlg.ctlAuto.Enabled = True
                ' Show is modeless, so the fill loop below calls DoEvents to let the dialog paint
                ' while the boxes are being filled.
                Call objDlg.Show()

                Dim lngImage_Total As Long
                ' The count uses the saved criteria and comes before any loading. It decides
                ' between filling the boxes and rebuilding them empty, and it becomes
                ' mintImage_Total for the paging checks in Update_Control.
                lngImage_Total = Me.GetImages_Count(Me.mintJournal_ID)

                ' With a zero count the boxes are built again, empty, and the album shows no images.
                If lngImage_Total > 0 Then
                    Dim i As Integer = 0
                    Dim ii As Integer = 0
                    ' From here on mintControl_Total is the number of boxes on both pages, for
                    ' example 30 for two 3 x 5 grids. It becomes the spread size used by paging
                    ' and Update_Control.
                    mintControl_Total = 0
                    ' A page of -1, set by loading, searching or resizing, becomes spread 0 here.
                    ' DataSetOfImages then checks the page number to decide whether a refresh
                    ' anchors on the first box.
                    If mintPage_No = -1 Then mintPage_No = 0

                    Dim intControl_Count As Integer
                    ' The boxes are counted by their type name instead of being taken from
                    ' CreatePictureControls, so the spread size is whatever boxes the form holds
                    ' right now. With two 3 x 5 grids this gives 30, and intControl_Count becomes
                    ' 29.
                    For i = 0 To Me.Controls.Count - 1
                        If Me.Controls(i).GetType.FullName.ToUpper = "BS_CTRL_BASE.PICTUREBOX" Then
                            mintControl_Total = mintControl_Total + 1
                        End If
                    Next

                    intControl_Count = mintControl_Total - 1

                    i = 0
                    mintImage_Total = lngImage_Total

                    ' Obtain all of images; however, treat L-R, T-B
                    Me.DataSetOfImages(objDataSet, Me.mbolRefreshOnly)
                    ' This is the index of the last returned row, and boxes past it are cleared in
                    ' the Else branch below. With 30 boxes and 12 rows it is 11, so boxes 12 to 29
                    ' come up empty.
                    Dim lngCursor_Images As Long = objDataSet.Tables(0).Rows.Count - 1
                    ' ii counts picture boxes while i walks Me.Controls. The While loop skips
                    ' other controls, so i lands on the ii-th picture box in collection order.
                    ' That is the order CreatePictureControls added them: the left grid row by
                    ' row, then the right grid.
                    For ii = 0 To intControl_Count

                        ' The initializer resets objImage on every pass. DataSetRowValues leaves
                        ' it Nothing when no thumbnail row is found, which sends the box to the
                        ' placeholder or to an empty image below.
                        Dim objImage As System.Drawing.Image = Nothing
                        Dim vstrFilename As String
                        Dim objPictureBox As BS_CTRL_Base.PictureBox
                        Dim vobjIMAGE_ID As Object
                        Dim vobjENTRY_ID As Object
                        While Me.Controls(i).GetType.FullName.ToUpper <> "BS_CTRL_BASE.PICTUREBOX"
                            i = i + 1
                        End While

                        If ii <= lngCursor_Images Then

                            Dim intCurrentCursor As Integer = ii

                            ' Reverse the picture box order if flag is TRUE
                            If Me.mbolReverseOrderBy = True Then
                                ' With 30 boxes, box 0 takes row 29 and box 29 takes row 0, so
                                ' after Previous the returned rows are laid out from the last box
                                ' back to the first.
                                intCurrentCursor = intControl_Count - ii
                            End If

                            ' Get Records

                            Me.DataSetRowValues(objDataSet, intCurrentCursor, vobjENTRY_ID, vstrFilename, objImage, vobjIMAGE_ID)

                            ' Set Controls

                            If i < Me.Controls.Count Then
                                objPictureBox = Me.Controls(i)

                                objPictureBox.Values.Clear()
                                ' The image id goes at index 0 and the entry id at index 1. The
                                ' click handlers and DataSetOfImages read them in that order, so
                                ' the two Add calls must keep this sequence.
                                objPictureBox.Values.Add(vobjIMAGE_ID)
                                objPictureBox.Values.Add(vobjENTRY_ID)
                                objPictureBox.Title = vstrFilename
                            End If

                            If Not (objImage Is Nothing) Then
                                ' Scaled to the box's exact width and height, so the aspect ratio
                                ' is not kept. The decoded bitmap is released once scaled.
                                Dim objSource As System.Drawing.Image = objImage
                                objImage = objImage.GetThumbnailImage(objPictureBox.Width, objPictureBox.Height, Nothing, Nothing)
                                Call objSource.Dispose()
                            ElseIf Not (vstrFilename Is Nothing) Then
                                ' A row with a filename but no thumbnail gets the placeholder
                                ' bitmap embedded in this assembly. If that resource stream is
                                ' missing, or the row has no filename either, objImage stays
                                ' Nothing and the box ends up with no image.
                                Dim oAssem As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
                                Dim stm As System.IO.Stream = oAssem.GetManifestResourceStream("App_Main.NoImageAvailable.bmp")
                                Dim objNoImage As Bitmap
                                If stm IsNot Nothing Then
                                    objNoImage = New Bitmap(stm)
                                End If
                                objImage = objNoImage
                            End If

                            ' The old image is disposed before the new one is set, so repeated
                            ' refreshes do not keep bitmaps alive. Each box gets its own
                            ' placeholder or thumbnail, so disposing one never touches another
                            ' box.
                            If Not (objPictureBox.Image Is Nothing) Then
                                objPictureBox.Image.Dispose()
                                objPictureBox.Image = Nothing
                            End If
                            If Not (objImage Is Nothing) Then
                                objPictureBox.Image = objImage
                            End If

                        Else
                            ' Boxes past the returned rows lose their ids as well as their image
                            ' and title. The click handlers then ignore them, and DataSetOfImages
                            ' finds no anchor in them.
                            If i < Me.Controls.Count Then
                                objPictureBox = Me.Controls(i)
                                objPictureBox.Values.Clear()

                                If Not (objPictureBox.Image Is Nothing) Then
                                    objPictureBox.Image.Dispose()
                                    objPictureBox.Image = Nothing
                                End If
                                objPictureBox.Title = ""
                            End If
                        End If

                        i = i + 1
                        ' DoEvents lets the progress dialog and the form repaint between boxes. It
                        ' also lets other queued window messages run in the middle of the refresh.
                        Call System.Windows.Forms.Application.DoEvents()
                    Next
                Else
                    ' Rebuilding also disposes the old boxes and their images. mintControl_Total
                    ' keeps its previous value here, so with a non-zero value the labels then read
                    ' "Page 001 of 001" and both paging buttons are disabled.
                    Call Me.CreatePictureControls(mintControl_PerPage)
                    mintImage_Total = 0
                    mintPage_No = 0
                End If

                Call objDlg.Close()
            End If

            '-----------------------------------------------------
            ' Update Controls on the form
            '-----------------------------------------------------
            Call Me.Update_Control()

        Catch objExcpt As Exception
            ' The dialog is closed first so it does not stay on top, and the exception then goes
            ' to the caller.
            If objDlg.Visible = True Then Call objDlg.Close()
            Throw (objExcpt)
        Finally
        End Try
    End Sub

#End Region

#Region "Form Events"


    Private Sub ctlDone_Click(ByVal vobjSender As System.Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlDone.Click
        Try
            '-----------------------------------------------------
            ' Close Form
            '-----------------------------------------------------
            Me.DialogResult = DialogResult.Ignore
            ' DialogResult is set before Close, so a caller that showed this form modally receives
            ' Ignore.
            Me.Close()
        Catch objExcpt As System.Exception
            Call [Global].mobjApp.HandleError(objExcpt, Me)
        Finally
        End Try
    End Sub

    Public Sub ctlBTN_Print_Click(ByVal vobjSender As System.Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlBTN_Print.Click

        Dim objDlg As New BS_COMM_DIALOGS.DlgProgressIndicator

        Try

            '-----------------------------------------------------
            ' Set Wait Cursor
            '-----------------------------------------------------
            objDlg.ctlMessageInfo.Text = "Please wait while the images are loaded."
            objDlg.TopMost = True
            objDlg.ctlAuto.Enabled = True
            Call objDlg.Show()

            ' The report receives the journal id and the same saved criteria as the album, and no
            ' page or spread is passed, so it is built from the whole current search.
            Dim objReport As New BS_CO_Standard.dlgReportViewer
            Dim objReportSource As New BS_RO_Standard.RO_PHOTO_ALBUM

            Call objReportSource.CreateReport(Me.mintJournal_ID, Me.mobjValue_AGE, Me.mobjValue_ANTLERSCORE_MAX, _
             Me.mobjValue_ANTLERSCORE_MIN, Me.mobjValue_DateStart, Me.mobjValue_DateEnd, Me.mobjValue_TypeEntry, _
             Me.mobjValue_LOCATION_ID, Me.mobjValue_PERSON_ID, Me.mobjValue_PERSON_JOURNAL_ID, _
             Me.mobjValue_PROPERTY_ID, Me.mobjValue_PROPERTY_JOURNAL_ID, Me.mobjValue_SEX, _
             Me.mobjValue_TRACKINGNO_ID, Me.mobjValue_TRACKINGNO_JOURNAL_ID, _
             Me.mobjValue_WILDLIFETYPE_ID, Me.mobjValue_WILDLIFETYPE_JOURNAL_ID)
            objReport.Report = objReportSource.Report
            ' The progress dialog is closed before the report viewer opens modally, so it is not
            ' left over the viewer.
            Call objDlg.Close()
            Call objReport.ShowDialog(Me)
            

        Catch objExcpt As System.Exception
            If objDlg.Visible = True Then Call objDlg.Close()
            Call [Global].mobjApp.HandleError(objExcpt, Me)
        Finally

        End Try

    End Sub

    Private Sub ctlBTN_Info_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlBTN_Info.Click
        Try
            ' Declare variables
            Dim frmDialog As New BS_CO_Help.dlgAbout

            ' The About dialog's caption is prefixed with this form's caption. The dialog is
            ' disposed after the modal call, because a form shown with ShowDialog is not disposed
            ' when it closes.
            frmDialog.Text = Me.Text & " - " & frmDialog.Text

            ' Load the changes to the dialog
            Call frmDialog.ShowDialog(Me)
            Call frmDialog.Dispose()
        Catch objExcpt As System.Exception
            Call [Global].mobjApp.HandleError(objExcpt, Me)
        Finally
        End Try
    End Sub

    Private Sub ctlBTN_LoadImages_Click(ByVal vobjSender As System.Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlBTN_LoadImages.Click
        Try
            ' The bulk loader works on this journal. Whatever result it returns, the album is
            ' reset afterwards and reloaded, so newly added images are counted and shown from the
            ' first spread.
            Dim objBook As New dlgImageBulkLoader_DD
            objBook.mintJournal_ID = Me.mintJournal_ID
            objBook.ShowDialog(Me)

            '---------------------------------------------------
            ' Refresh Screen
            '---------------------------------------------------
            Me.mintImage_TopLeft = -1
            Me.mintImage_BottomRight = -1
            ' A page of -1 makes InfoRefresh start again at spread 0. With mbolRefreshOnly True at
            ' that point, DataSetOfImages passes no anchor, so the first matching image lands in
            ' the first box.
            Me.mintPage_No = -1
            Call Me.InfoRefresh(Me)


        Catch objExcpt As System.Exception
            Call [Global].mobjApp.HandleError(objExcpt, Me)
        Finally
        End Try
    End Sub

    Private Sub ctlBTN_Search_Click(ByVal vobjSender As System.Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlBTN_Search.Click

        Try
            ' The criteria are taken from the dialog only when it returns OK. Cancelling keeps
            ' both the previous criteria and the current spread.
            Dim objBook As New dlgInfoBookScarpSearch_DD
            objBook.mintJournal_ID = Me.mintJournal_ID
            objBook.ShowDialog(Me)


            ' If the user clicks ok
            '   - perform a search on images
            If objBook.DialogResult = DialogResult.OK Then
                '---------------------------------------------------
                ' Refresh Screen
                '---------------------------------------------------
                Me.mintImage_TopLeft = -1
                Me.mintImage_BottomRight = -1
                ' The page is reset before the criteria change because the current spread's anchor
                ' ids belong to the old result set. A page of -1 makes the refresh start again at
                ' the first matching image.
                Me.mintPage_No = -1

                '-----------------------------------------------------
                ' Save Search Criteria
                '-----------------------------------------------------
                mobjValue_AGE = objBook.mobjValue_AGE
                ' Every criterion is copied, including the ones left blank, so a new search fully
                ' replaces the previous filter instead of adding to it.
                mobjValue_ANTLERSCORE_MAX = objBook.mobjValue_ANTLERSCORE_MAX
                mobjValue_ANTLERSCORE_MIN = objBook.mobjValue_ANTLERSCORE_MIN
                mobjValue_DateEnd = objBook.mobjValue_DateEnd
                mobjValue_DateStart = objBook.mobjValue_DateStart
                mobjValue_LOCATION_ID = objBook.mobjValue_LOCATION_ID
                mobjValue_PERSON_ID = objBook.mobjValue_PERSON_ID
                mobjValue_PERSON_JOURNAL_ID = objBook.mobjValue_PERSON_JOURNAL_ID
                mobjValue_PROPERTY_ID = objBook.mobjValue_PROPERTY_ID
                mobjValue_PROPERTY_JOURNAL_ID = objBook.mobjValue_PROPERTY_JOURNAL_ID
                mobjValue_SEX = objBook.mobjValue_SEX
                mobjValue_TRACKINGNO_ID = objBook.mobjValue_TRACKINGNO_ID
                mobjValue_TRACKINGNO_JOURNAL_ID = objBook.mobjValue_TRACKINGNO_JOURNAL_ID
                mobjValue_TypeEntry = objBook.mobjValue_TypeEntry
                mobjValue_WILDLIFETYPE_ID = objBook.mobjValue_WILDLIFETYPE_ID
                mobjValue_WILDLIFETYPE_JOURNAL_ID = objBook.mobjValue_WILDLIFETYPE_JOURNAL_ID

                ' The refresh reads the new criteria both for the count and for the range query,
                ' so the totals and the pages match the new search.
                Call Me.InfoRefresh(Me)
            End If

        Catch objExcpt As System.Exception
            Call [Global].mobjApp.HandleError(objExcpt, Me)
        Finally
        End Try
    End Sub

    Private Sub ctlPageNext_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlPageNext.Click
        Try
            ' mbolRefreshOnly False makes DataSetOfImages anchor on the last box instead of
            ' reloading from the first. Finally sets it back, so later refreshes (closing an entry)
            ' reload in place.
            Me.mintPage_No = Me.mintPage_No + 1
            ' The upper bound is kept by Update_Control, which disables this button once (page +
            ' 1) x spread size reaches the image total. For example, with 45 images and 30 boxes
            ' it is disabled on spread 1.
            Me.mbolReverseOrderBy = False
            Me.mbolRefreshOnly = False
            ' DataSetOfImages anchors on the last box of the right grid, which still holds the
            ' spread being left, and passes False for vbolIncludeRec.
            Call Me.InfoRefresh(Me)

        Catch objExcpt As System.Exception
            Call [Global].mobjApp.HandleError(objExcpt, Me)
        Finally
            Me.mbolRefreshOnly = True
        End Try
    End Sub

    Private Sub ctlPagePrev_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles ctlPagePrev.Click
        Try

            ' On spread 0 the click does nothing. Otherwise DataSetOfImages anchors on the first
            ' box of the left grid, and InfoRefresh fills the boxes from last to first.
            If Me.mintPage_No > 0 Then
                Me.mintPage_No = Me.mintPage_No - 1
                Me.mbolReverseOrderBy = True
                Me.mbolRefreshOnly = False
                Call Me.InfoRefresh(Me)
            End If

        Catch objExcpt As System.Exception
            Call [Global].mobjApp.HandleError(objExcpt, Me)
        Finally
            ' Refresh-only mode is restored even when the guard skipped the refresh or the refresh
            ' failed.
            Me.mbolRefreshOnly = True
        End Try
    End Sub

    Private Sub mdcJournal_Activated(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles MyBase.Activated
        Try
            ' Add MenuBar to Toolstrip
            If Not (mobjStandardMenuBar Is Nothing) Then Call mobjStandardMenuBar.AddMenuItem()
        Catch objExcpt As System.Exception
            Call [Global].mobjApp.HandleError(objExcpt, Me)
        Finally
        End Try
    End Sub

    Private Sub mdcBookScrap_Load(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles MyBase.Load

        If Me.Visible = True Then

            ' Values(0) is taken as the journal id only when it is an Integer, and otherwise
            ' mintJournal_ID keeps its current value.
            If Me.Values.Count > 0 AndAlso TypeOf (Me.Values(0)) Is Integer Then
                Me.mintJournal_ID = Me.Values(0)
            End If

            ' Create MenuBar
            If (Me.mobjStandardMenuBar Is Nothing) And Me.IsMdiChild = True Then
                ' The bar is built once, with the journal id and the MDI parent, and its items are
                ' added later by the Activated handler.
                Me.mobjStandardMenuBar = New BS_CO_Standard.MenuBar
                Me.mobjStandardMenuBar.mintJournal_ID = Me.mintJournal_ID
                Me.mobjStandardMenuBar.mobjParentForm = Me.MdiParent
            End If

            '-----------------------------------------------------
            ' Create Picture Box Controls
            '-----------------------------------------------------
            Call Me.CreatePictureControls(mintControl_PerPage)
            ' The boxes must exist before this refresh, because InfoRefresh counts them to size
            ' the query, and mobjPictureBox_First and mobjPictureBox_Last are captured while they
            ' are built.
            Call Me.InfoRefresh(Me)
        End If
    End Sub

    Private Sub mdcBookScrap_Resize(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles MyBase.Resize
        With Me.ctlLabel1
            ' The labels are centred at one quarter and three quarters of the width. At a form
            ' width of 800, a 100-pixel-wide label gets Left 150 and the other gets Left 550.
            .Left = (Me.Width / 4) - (Me.ctlLabel1.Width / 2)
        End With

        With Me.ctlLabel2
            .Left = ((Me.Width / 4) * 3) - (Me.ctlLabel2.Width / 2)
        End With

        With Me.ctlPagePrev
            ' Previous ends at the centre and Next starts there. At width 800, a 75-pixel Previous
            ' button gets Left 325 and Next gets Left 400.
            .Left = (Me.Width / 2) - (Me.ctlPagePrev.Width)
        End With

        With Me.ctlPageNext
            .Left = (Me.Width / 2)
        End With

        ' Every resize rebuilds all boxes, which come back empty, and reloads the album from its
        ' first spread, since the spread size may have changed.
        If Me.mintControl_Total > -1 Then
            Call Me.CreatePictureControls(mintControl_PerPage)
            ' A page of -1 becomes 0 in InfoRefresh, and at page 0 a refresh passes no anchor, so
            ' the rebuilt boxes are filled from the first matching image.
            Me.mintPage_No = -1
            Call Me.InfoRefresh(Me)
        End If

    End Sub


    Public Overridable Sub mobjPictureBox_OnDoubleClick(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs)

        Try
            '-----------------------------------------------------
            ' Assign Variables
            '-----------------------------------------------------
            Dim objPictureBox As BS_CTRL_Base.PictureBox = DirectCast(vobjSender, BS_CTRL_Base.PictureBox)
            ' Boxes cleared by InfoRefresh have no Values and are ignored, so both ids must be
            ' present before anything is looked up. Values(0) is the image id and Values(1) is the
            ' entry id.
            If objPictureBox.Values.Count >= 2 AndAlso (Not objPictureBox.Values(0) Is Nothing And Not objPictureBox.Values(1) Is Nothing) Then
                Dim vintImage_ID As Integer = CType(objPictureBox.Values(0), Integer)
                Dim vintEntry_ID As Integer = CType(objPictureBox.Values(1), Integer)

                '-----------------------------------------------------
                ' Get Journal Entry
                '-----------------------------------------------------
                Dim objAppEntry As New BS_DO_App_Main.TBL_APP_ENTRY_JOURNAL
                ' The entry row is looked up by entry id within this journal. With no row, the
                ' double-click does nothing.
                Call objAppEntry.Populate(Nothing, vintEntry_ID, Me.mintJournal_ID)

                If CType(objAppEntry.DataSet, BS_DO_App_Main.DS_APP_ENTRY_JOURNAL).APP_ENTRY_JOURNAL.Rows.Count > 0 Then
                    Dim objRow As BS_DO_App_Main.DS_APP_ENTRY_JOURNAL.APP_ENTRY_JOURNALRow
                    objRow = CType(CType(objAppEntry.DataSet, BS_DO_App_Main.DS_APP_ENTRY_JOURNAL).APP_ENTRY_JOURNAL.Rows(0), BS_DO_App_Main.DS_APP_ENTRY_JOURNAL.APP_ENTRY_JOURNALRow)

                    '-----------------------------------------------------
                    ' Display Journal Entry
                    '-----------------------------------------------------
                    Call Me.DisplayEntry(objRow.ENTRY_DATE, vintEntry_ID, objRow.ENTRY_SEQ, CInt(objRow.TYPEENTRY_ID), vintImage_ID)
                End If
            End If


        Catch objExcpt As System.Exception
            '-----------------------------------------------------
            ' Cleanup
            '-----------------------------------------------------
            Call [Global].mobjApp.HandleError(objExcpt, Me)
        Finally
        End Try

    End Sub

    Public Overridable Sub mobjPictureBox_OnImageClick(ByVal vobjSender As Object)
        Try
            '-----------------------------------------------------
            ' Assign Variables
            '-----------------------------------------------------
            Dim objPictureBox As BS_CTRL_Base.PictureBox = DirectCast(vobjSender, BS_CTRL_Base.PictureBox)
            If objPictureBox.Values.Count >= 2 AndAlso (Not objPictureBox.Values(0) Is Nothing And Not objPictureBox.Values(1) Is Nothing) Then
                Dim vintImage_ID As Integer = CType(objPictureBox.Values(0), Integer)
                Dim vintEntry_ID As Integer = CType(objPictureBox.Values(1), Integer)
            End If

        Catch objExcpt As System.Exception
            '-----------------------------------------------------
            ' Cleanup
            '-----------------------------------------------------
            Call [Global].mobjApp.HandleError(objExcpt, Me)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Handles a box's ImageDisplayProperties event in the same way as a double-click: it opens the
    ''' journal entry behind the image, with that image selected in the entry's viewer.
    ''' </summary>
    Public Overridable Sub mobjPictureBox_ImageDisplayProperties(ByVal vobjSender As Object)
        Try
            '-----------------------------------------------------
            ' Assign Variables
            '-----------------------------------------------------
            Dim objPictureBox As BS_CTRL_Base.PictureBox = DirectCast(vobjSender, BS_CTRL_Base.PictureBox)
            If objPictureBox.Values.Count >= 2 AndAlso (Not objPictureBox.Values(0) Is Nothing And Not objPictureBox.Values(1) Is Nothing) Then
                Dim vintImage_ID As Integer = CType(objPictureBox.Values(0), Integer)
                Dim vintEntry_ID As Integer = CType(objPictureBox.Values(1), Integer)

                '-----------------------------------------------------
                ' Get Journal Entry
                '-----------------------------------------------------
                Dim objAppEntry As New BS_DO_App_Main.TBL_APP_ENTRY_JOURNAL
                Call objAppEntry.Populate(Nothing, vintEntry_ID, Me.mintJournal_ID)

                If CType(objAppEntry.DataSet, BS_DO_App_Main.DS_APP_ENTRY_JOURNAL).APP_ENTRY_JOURNAL.Rows.Count > 0 Then
                    Dim objRow As BS_DO_App_Main.DS_APP_ENTRY_JOURNAL.APP_ENTRY_JOURNALRow
                    objRow = CType(CType(objAppEntry.DataSet, BS_DO_App_Main.DS_APP_ENTRY_JOURNAL).APP_ENTRY_JOURNAL.Rows(0), BS_DO_App_Main.DS_APP_ENTRY_JOURNAL.APP_ENTRY_JOURNALRow)

                    '-----------------------------------------------------
                    ' Display Journal Entry
                    '-----------------------------------------------------
                    Call Me.DisplayEntry(objRow.ENTRY_DATE, vintEntry_ID, objRow.ENTRY_SEQ, CInt(objRow.TYPEENTRY_ID), vintImage_ID)

                End If
            End If

        Catch objExcpt As System.Exception
            '-----------------------------------------------------
            ' Cleanup
            '-----------------------------------------------------
            Call [Global].mobjApp.HandleError(objExcpt, Me)
        Finally
        End Try
    End Sub

#End Region

#Region "Image Method/Function/Procedure"


    ''' <summary>
    ''' Rebuilds both grids from scratch. vintTotal is the wanted number of boxes per grid, capped
    ''' by what fits at 100 pixels per cell. Worked example with an 800 x 640 window and the
    ''' 87-pixel binder: the row area is 640 - 20 - 80 = 540 and the column area is CInt(400 - 43.5)
    ''' - 25 - 2 = 329, so at most 3 x 5 = 15 cells fit. Asking for 20 gives 15, then columns =
    ''' Fix(Sqrt(15)) = 3 and rows = Fix(15 / 3) = 5, with each box 109 x 108. The same grid is
    ''' placed on both sides of the binder, 30 boxes in all. Every call asks for mintControl_PerPage.
    ''' </summary>
    Private Sub CreatePictureControls(ByVal vintTotal As Integer)

        ' These are fixed margins in pixels: 20 above the grids, 80 kept free at the bottom, 25 to
        ' the left of the first grid, and 2 between a grid and the binder.
        Dim intFORMANCHORBOTTOM As Integer = 80
        Dim intCONTROLANCHORLEFT As Integer = 25
        Dim intGAP As Integer = 2
        Dim intCONTROLANCHORTOP As Integer = 20

        Dim intFormRowForImages As Integer = Me.Height - intCONTROLANCHORTOP - intFORMANCHORBOTTOM
        ' Each grid gets half the form width minus half the binder width, less the left margin and
        ' the gap. The same width is reused for the right grid.
        Dim intFormColumnForImages As Integer = CInt((Me.Width / 2) - (Me.ctlBinder.Width / 2)) - intCONTROLANCHORLEFT - intGAP
        ' Fix on a Decimal truncates, where CInt rounds to the nearest even number. So 329 / 100 =
        ' 3.29 gives 3, and 350 / 100 gives 3 with Fix but would give 4 with CInt.
        Dim intNumberOfColumns As Integer = CType(Fix(CType(intFormColumnForImages / 100, Decimal)), Integer)
        Dim intNumberOfRows As Integer = (CType(Fix(CType(intFormRowForImages / 100, Decimal)), Integer))

        Dim intPictureBoxTotal As Integer = intNumberOfColumns * intNumberOfRows

        ' The window must fit at least one cell. With zero cells the column count below would be
        ' zero, and converting 0 / 0 (NaN) to Decimal throws, so the boxes are kept as they are.
        If intPictureBoxTotal < 1 Then Exit Sub
        If intPictureBoxTotal < vintTotal Then
            vintTotal = intPictureBoxTotal
        End If

        ' This makes a near-square grid: columns = floor(sqrt(total)) and rows = floor(total /
        ' columns). So 20 gives 4 x 5 = 20, but 7 gives 2 x 3 = 6, and a count that does not
        ' factor this way loses its remainder.
        intNumberOfColumns = CType(Fix(CType(Math.Sqrt(vintTotal), Decimal)), Integer)
        intNumberOfRows = CType(Fix(CType(vintTotal / intNumberOfColumns, Decimal)), Integer)

        ' The boxes stretch to share the whole area evenly, so fewer boxes means larger ones. Any
        ' pixels left over by Fix stay as margin on the right and at the bottom.
        Dim intPictureBoxImageHeight As Integer = CType(Fix(CType(intFormRowForImages / intNumberOfRows, Decimal)), Integer)
        Dim intPictureBoxImageWidth As Integer = CType(Fix(CType(intFormColumnForImages / intNumberOfColumns, Decimal)), Integer)
        intPictureBoxTotal = intNumberOfColumns * intNumberOfRows

        Dim intCycle As Integer
        Dim i As Integer
        ' One array serves both cycles. Its entries are overwritten in the second cycle, but the
        ' boxes from the first cycle stay alive in Me.Controls.
        Dim objPictureBoxes(intPictureBoxTotal - 1) As BS_CTRL_Base.PictureBox

        ' Pause

        Me.SuspendLayout()

        ' Destroy
        Me.DestroyPictureControls()

        ' Cycle 0 places the left grid at the left margin, and cycle 1 places an identical grid
        ' starting just right of the binder plus the gap.
        For intCycle = 0 To 1

            If intCycle = 1 Then
                intCONTROLANCHORLEFT = Me.ctlBinder.Left + Me.ctlBinder.Width + intGAP
            End If

            For i = 0 To intPictureBoxTotal - 1
                objPictureBoxes(i) = New BS_CTRL_Base.PictureBox
                With objPictureBoxes(i)
                    .Height = intPictureBoxImageHeight
                    .Width = intPictureBoxImageWidth
                    ' i Mod columns is the column and i \ columns is the row, filling row by row.
                    ' With 3 columns of 109 x 108 boxes, box 7 is in column 1, row 2, at Left 134
                    ' and Top 236.
                    .Left = ((i Mod intNumberOfColumns) * intPictureBoxImageWidth) + intCONTROLANCHORLEFT
                    .Top = ((i \ intNumberOfColumns) * intPictureBoxImageHeight) + intCONTROLANCHORTOP
                    .AllowDrop = False
                    .FlagReadOnly = True
                    .FlagDisplayProperties = True
                    .FlagDisplayBestFit = False
                    .FlagPerformBestFit = True
                    .FontTitleDefault = [Global].mobjApp.DefaultFont
                    .FontTitleFocus = [Global].mobjApp.DefaultFont
                    .mobjMenuItem5.Text = "Open Entry"

                End With

                ' Every box of both grids raises the same handlers, which work out the image and
                ' entry from the sender's Values.
                AddHandler objPictureBoxes(i).ImageClick, AddressOf mobjPictureBox_OnImageClick
                AddHandler objPictureBoxes(i).ImageDisplayProperties, AddressOf mobjPictureBox_ImageDisplayProperties
                AddHandler objPictureBoxes(i).DoubleClick, AddressOf mobjPictureBox_OnDoubleClick

                ' Display
                Me.Controls.Add(objPictureBoxes(i))
                ' Capture the first and last picture boxes
                If intCycle = 0 And i = 0 Then
                    ' Controls.Add appends, so the box just added is the last control. This
                    ' captures the first box of the left grid here and, below, the last box of the
                    ' right grid.
                    mobjPictureBox_First = Me.Controls(Me.Controls.Count - 1)
                End If
                If intCycle = 1 And i = intPictureBoxTotal - 1 Then
                    mobjPictureBox_Last = Me.Controls(Me.Controls.Count - 1)
                End If

            Next i
        Next intCycle

        ' ResumeLayout(False) skips an immediate layout pass, since the boxes already have
        ' absolute positions.
        Me.ResumeLayout(False)

    End Sub

    ' DataSet Union of Image Query
    Private Sub DataSetOfImages(ByRef robjDataSet As DataSet, ByVal vbolRefresh As Boolean)
        ' The anchor ids default to 0 and stay 0 when no anchor box applies, such as on a refresh
        ' of spread 0 or when the anchor box is empty.
        Dim intFirst_ImageID As Integer
        Dim intFirst_EntryID As Integer
        Static mbolReverseOrderBy As Boolean = False
        Static mintEntry_ID As Integer = 0
        Static mintImage_ID As Integer = 0

        Dim bolQueryForward As Boolean = False

        ' If NOT Refresh Only MUST BE previous/Next functionality
        If vbolRefresh Then
            ' A refresh reads forward, passes True for vbolIncludeRec and, past spread 0, anchors
            ' on the first box, so the current spread reloads in place. Clearing the reverse flag
            ' here makes InfoRefresh fill the boxes in normal order.
            Me.mbolReverseOrderBy = False
            bolQueryForward = True
            ' The first spread (a new search or load resets to it) starts at the first image.
            If Me.mintPage_No > 0 AndAlso Me.mobjPictureBox_First.Values.Count > 1 Then
                intFirst_ImageID = CType(Me.mobjPictureBox_First.Values(0), Integer)
                intFirst_EntryID = CType(Me.mobjPictureBox_First.Values(1), Integer)
            End If
        ElseIf Me.mbolReverseOrderBy Then
            ' Previous anchors on the first box of the left grid, which is the start of the spread
            ' being left.
            If Me.mobjPictureBox_First.Values.Count > 1 Then
                intFirst_ImageID = CType(Me.mobjPictureBox_First.Values(0), Integer)
                intFirst_EntryID = CType(Me.mobjPictureBox_First.Values(1), Integer)
            End If
        Else
            ' Next anchors on the last box of the right grid. In both paging cases vbolIncludeRec
            ' stays False.
            If Me.mobjPictureBox_Last.Values.Count > 1 Then
                intFirst_ImageID = CType(Me.mobjPictureBox_Last.Values(0), Integer)
                intFirst_EntryID = CType(Me.mobjPictureBox_Last.Values(1), Integer)
            End If
        End If

        mbolReverseOrderBy = Me.mbolReverseOrderBy
        mintEntry_ID = intFirst_EntryID
        mintImage_ID = intFirst_ImageID

        ' The spread size is passed as the row count, and the rows land in the caller's DataSet
        ' through robjDataSet.
        Me.GetImages_InRange(Me.mbolReverseOrderBy, bolQueryForward, Me.mintControl_Total, intFirst_EntryID, intFirst_ImageID, Me.mintJournal_ID, robjDataSet)

    End Sub

    Public Function GetImages_Count(ByVal vobjJOURNAL_ID As Object) As Long
        ' The count uses the form's journal and the same saved criteria that GetImages_InRange
        ' passes, so the totals in Update_Control refer to the same set of images as the pages.
        Dim objDO_Wildlife As New BS_DO_Wildlife.DO_Wildlife
        Return objDO_Wildlife.GetImages_WildlifeSearch_Count(Me.mintJournal_ID, Me.mobjValue_AGE, _
         Me.mobjValue_ANTLERSCORE_MAX, Me.mobjValue_ANTLERSCORE_MIN, Me.mobjValue_DateStart, Me.mobjValue_DateEnd, _
         Me.mobjValue_TypeEntry, Me.mobjValue_LOCATION_ID, Me.mobjValue_PERSON_ID, Me.mobjValue_PERSON_JOURNAL_ID, _
         Me.mobjValue_PROPERTY_ID, Me.mobjValue_PROPERTY_JOURNAL_ID, Me.mobjValue_SEX, Me.mobjValue_TRACKINGNO_ID, _
         Me.mobjValue_TRACKINGNO_JOURNAL_ID, Me.mobjValue_WILDLIFETYPE_ID, Me.mobjValue_WILDLIFETYPE_JOURNAL_ID)
    End Function
    
    Public Sub GetImages_InRange(ByVal vbolReverseOrderBy As Boolean, ByVal vbolIncludeRec As Boolean, ByVal vintCOUNT As Integer, _
     ByVal vobjENTRY_ID As Object, ByVal vobjIMAGE_ID As Object, ByVal vobjJOURNAL_ID As Object, ByRef robjDataSet As DataSet)
        Dim objDO_Wildlife As New BS_DO_Wildlife.DO_Wildlife
        ' Forwards the paging arguments together with the saved criteria. The data object fills
        ' robjDataSet, whose first table DataSetRowValues reads row by row.
        objDO_Wildlife.GetImages_WildlifeSearch(vbolReverseOrderBy, vbolIncludeRec, vintCOUNT, vobjENTRY_ID, vobjIMAGE_ID, vobjJOURNAL_ID, Me.mobjValue_AGE, _
         Me.mobjValue_ANTLERSCORE_MAX, Me.mobjValue_ANTLERSCORE_MIN, Me.mobjValue_DateStart, Me.mobjValue_DateEnd, _
         Me.mobjValue_TypeEntry, Me.mobjValue_LOCATION_ID, Me.mobjValue_PERSON_ID, Me.mobjValue_PERSON_JOURNAL_ID, _
         Me.mobjValue_PROPERTY_ID, Me.mobjValue_PROPERTY_JOURNAL_ID, Me.mobjValue_SEX, Me.mobjValue_TRACKINGNO_ID, _
         Me.mobjValue_TRACKINGNO_JOURNAL_ID, Me.mobjValue_WILDLIFETYPE_ID, Me.mobjValue_WILDLIFETYPE_JOURNAL_ID, robjDataSet)

    End Sub

    Public Overridable Sub DataSetRowValues(ByRef robjDataSet As DataSet, ByVal vintCursor_Images As Integer, ByRef robjENTRY_ID As Object, ByRef rstrFILENAME As String, ByRef robjIMAGE As System.Drawing.Image, ByRef robjIMAGE_ID As Object)
        Dim objImage() As Byte = Nothing

        ' Reads one row of the first table. ENTRY_ID and IMAGE_ID are returned as stored, and
        ' ORIG_FILENAME becomes Nothing when it is DBNull, which is what makes InfoRefresh leave
        ' an image-less box without the placeholder.
        Dim objRow As System.Data.DataRow = robjDataSet.Tables(0).Rows(vintCursor_Images)
        robjENTRY_ID = objRow("ENTRY_ID")
        robjIMAGE_ID = objRow("IMAGE_ID")
        If Not objRow("ORIG_FILENAME") Is System.DBNull.Value And Not objRow("ORIG_FILENAME") Is Nothing Then
            rstrFILENAME = objRow("ORIG_FILENAME").ToString
        Else
            rstrFILENAME = Nothing
        End If

        objImage = Nothing


        Dim objAppImageThumbnail As New BS_DO_App_Main.TBL_APP_ENTRY_JOURNAL_IMAGES_THUMBNAIL
        ' The row's IMAGE_THUMBNAIL value is passed to the thumbnail table's Populate, and the
        ' bytes are then read from that table's own IMAGE_THUMBNAIL column. With no thumbnail row,
        ' robjIMAGE is left as the caller passed it.
        Call objAppImageThumbnail.Populate(objRow("IMAGE_THUMBNAIL"))

        If CType(objAppImageThumbnail.DataSet, BS_DO_App_Main.DS_APP_ENTRY_JOURNAL_IMAGES_THUMBNAIL).APP_ENTRY_JOURNAL_IMAGES_THUMBNAIL.Rows.Count > 0 Then
            Dim objAppImageThumbnailRow As BS_DO_App_Main.DS_APP_ENTRY_JOURNAL_IMAGES_THUMBNAIL.APP_ENTRY_JOURNAL_IMAGES_THUMBNAILRow
            objAppImageThumbnailRow = DirectCast(CType(objAppImageThumbnail.DataSet, BS_DO_App_Main.DS_APP_ENTRY_JOURNAL_IMAGES_THUMBNAIL).APP_ENTRY_JOURNAL_IMAGES_THUMBNAIL.Rows(0), BS_DO_App_Main.DS_APP_ENTRY_JOURNAL_IMAGES_THUMBNAIL.APP_ENTRY_JOURNAL_IMAGES_THUMBNAILRow)

            If Not (objAppImageThumbnailRow("IMAGE_THUMBNAIL") Is System.DBNull.Value) And Not (objAppImageThumbnailRow("IMAGE_THUMBNAIL") Is Nothing) Then
                objImage = CType(objAppImageThumbnailRow("IMAGE_THUMBNAIL"), Byte())
            End If

            If Not objImage Is Nothing Then

                ' Create Image 
                Dim objMemoryStream As IO.MemoryStream
                Dim objBitmap As Bitmap
                ' The stream is left open because GDI+ needs the source stream for the whole life
                ' of a Bitmap built from it. InfoRefresh makes a scaled copy and disposes this
                ' bitmap straight away.
                objMemoryStream = New IO.MemoryStream(objImage)
                objMemoryStream.Position = 0
                objMemoryStream.Read(objImage, 0, objMemoryStream.Length)
                objBitmap = New Bitmap(objMemoryStream)
                robjIMAGE = objBitmap
            Else
                robjIMAGE = Nothing
            End If
        End If
    End Sub

    Private Sub DestroyPictureControls()
        Dim i As Integer

        ' The loop walks backwards so that RemoveAt never shifts a control not yet visited.
        ' Removing index 5 moves index 6 and later down, but those were already checked.
        For i = Me.Controls.Count - 1 To 0 Step -1
            If TypeOf Me.Controls(i) Is BS_CTRL_Base.PictureBox Then
                Dim objPictureBox As BS_CTRL_Base.PictureBox = Me.Controls(i)
                Call Me.Controls.RemoveAt(i)
                ' A removed box and its image are released here; nothing else refers to them.
                If Not (objPictureBox.Image Is Nothing) Then Call objPictureBox.Image.Dispose()
                Call objPictureBox.Dispose()
            End If
        Next i
    End Sub

    Protected Sub DisplayEntry(ByVal vobjEntry_Date As Object, ByVal vobjEntry_ID As Object, ByVal vobjEntry_SEQ As Object, ByVal vobjEntryType_ID As Object, ByVal vintImage_ID As Integer)

        '-----------------------------------------------------
        ' Convert ID field to Integer
        ' so that they are correct data types
        '-----------------------------------------------------
        Dim vintEntry_ID As Integer = -1
        Dim vintEntryType_ID As Integer = -1
        ' Both ids must be numeric, or the entry form cannot be chosen. The same message is thrown
        ' for either failure, and the click handlers report it through HandleError.
        If IsNumeric(vobjEntry_ID) Then
            If IsNumeric(vobjEntryType_ID) Then
                vintEntry_ID = CType(vobjEntry_ID, Integer)
                vintEntryType_ID = CType(vobjEntryType_ID, Integer)
            Else
                Throw New Exception("The program was unable to obtain the information needed to determine the type of entry to display.")
            End If
        Else
            Throw New Exception("The program was unable to obtain the information needed to determine the type of entry to display.")
        End If

        '-----------------------------------------------------
        ' Display Specific Type of Entry based on CLS
        '-----------------------------------------------------
        Dim objAppJournal As New BS_DO_App_Main.TBL_APP_JOURNAL
        ' The journal's TYPEJOURNAL_ID narrows the entry-type lookup below. With no journal row,
        ' it stays 0.
        Call objAppJournal.Populate(Me.mintJournal_ID)

        Dim vintTypeJournal_ID As Integer
        If CType(objAppJournal.DataSet, BS_DO_App_Main.DS_APP_JOURNAL).APP_JOURNAL.Rows.Count > 0 Then
            Dim objRow As BS_DO_App_Main.DS_APP_JOURNAL.APP_JOURNALRow
            objRow = CType(CType(objAppJournal.DataSet, BS_DO_App_Main.DS_APP_JOURNAL).APP_JOURNAL.Rows(0), BS_DO_App_Main.DS_APP_JOURNAL.APP_JOURNALRow)
            vintTypeJournal_ID = objRow.TYPEJOURNAL_ID
        End If


        Dim objTypeEntry As New BS_DO_App_Main.TBL_CODE_TYPEENTRY
        ' The code row for this entry type and journal type supplies the assembly file
        ' (CODE_FILENAME) and the full type name (CODE_NAMESPACE) that External_ShowEntry loads.
        ' No row raises the same error as a bad id.
        Call objTypeEntry.Populate(vintEntryType_ID, vintTypeJournal_ID)

        Dim objEntry As BS_CTRL_Base.Form

        If CType(objTypeEntry.DataSet, BS_DO_App_Main.DS_CODE_TYPEENTRY).CODE_TYPEENTRY.Rows.Count > 0 Then
            Dim objRow As BS_DO_App_Main.DS_CODE_TYPEENTRY.CODE_TYPEENTRYRow
            objRow = CType(CType(objTypeEntry.DataSet, BS_DO_App_Main.DS_CODE_TYPEENTRY).CODE_TYPEENTRY.Rows(0), BS_DO_App_Main.DS_CODE_TYPEENTRY.CODE_TYPEENTRYRow)
            objEntry = Me.External_ShowEntry(objRow.CODE_DESC.Trim(), objRow.CODE_FILENAME.Trim(), objRow.CODE_NAMESPACE.Trim(), vobjEntry_Date, vintEntry_ID, vobjEntry_SEQ, vintImage_ID)
            ' External_ShowEntry shows the form modally and returns only after it has closed, so
            ' the form can be disposed at once.
            Call objEntry.Dispose()
        Else
            Throw (New Exception("The program was unable to obtain the information needed to determine the type of entry to display."))
        End If

        Try
            ' A full garbage collection runs after the entry form closes, and any exception from
            ' it is ignored.
            Call System.GC.Collect()
        Catch objExcpt As Exception
            ' Do Nothing
        End Try

    End Sub

    Private Function External_LoadEntryForm(ByVal vstrDescription As String, ByVal vstrFileName As String, ByVal vstrNameSpace As String) As BS_CTRL_Base.Form
        Dim objType As Type                  ' Type of form_class
        Dim objObject As Object
        Dim objForm As System.Windows.Forms.Form  ' Form to manipulate

        ' LoadFrom treats the stored file name as a path, and a relative path is resolved against
        ' the current directory.
        Dim objAssembly As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(vstrFileName)


        ' Get a reference to the class for the form within the assembly.
        objType = objAssembly.GetType(vstrNameSpace)

        ' GetType needs the full type name, namespace included, and returns Nothing when the type
        ' is not found, which is reported with the entry type's description.
        If objType Is Nothing Then Throw New System.Exception("Unable to instanciate the properties window for the '" & vstrDescription & "' journal.")

        ' CreateInstance calls the type's public parameterless constructor.
        objObject = System.Activator.CreateInstance(objType)
        If objObject Is Nothing Then Throw New System.Exception("Unable to load the properties window for the '" & vstrDescription & "' journal.")

        ' DirectCast throws InvalidCastException when the object is not a Form, so a wrong type
        ' ends as an exception from the cast itself.
        objForm = DirectCast(objObject, System.Windows.Forms.Form)
        If objForm Is Nothing Then Throw New System.Exception("Unable to create the properties window for the '" & vstrDescription & "' journal.")

        Return DirectCast(objForm, BS_CTRL_Base.Form)
    End Function

    Private Function External_ShowEntry(ByVal vstrDescription As String, ByVal vstrFileName As String, ByVal vstrNameSpace As String, ByVal vobjEntry_Date As Object, ByVal vintEntry_ID As Integer, ByVal vobjEntry_SEQ As Object, ByVal vintImage_ID As Integer) As BS_CTRL_Base.Form
        Dim i As Integer               ' Index
        Dim intFound As Integer = -1                ' Form found
        Dim objForm As BS_CTRL_Base.Form ' Form to manipulate

        objForm = Me.External_LoadEntryForm(vstrDescription, vstrFileName, vstrNameSpace)

        ' The key goes into Values in this order: entry date, entry id, entry sequence, journal
        ' id. The form's own InfoRefresh then runs with these values.
        Call objForm.Values.Add(vobjEntry_Date)
        Call objForm.Values.Add(vintEntry_ID)
        Call objForm.Values.Add(vobjEntry_SEQ)
        objForm.Values.Add(Me.mintJournal_ID)

        Call objForm.InfoRefresh(objForm)

        ' Find ImageID's index
        For i = 0 To DirectCast(objForm, BS_CTRL_Custom.dlgAbstractEntry).ctlImageViewer.mobjImage_IDs.Count - 1

            If CType(DirectCast(objForm, BS_CTRL_Custom.dlgAbstractEntry).ctlImageViewer.mobjImage_IDs(i), Integer) = vintImage_ID Then
                intFound = i
            End If
        Next i

        DirectCast(objForm, BS_CTRL_Custom.dlgAbstractEntry).ctlImageViewer.DisplayImage(intFound)
        ' The form is shown modally with this form's parent form as owner. After it closes, the
        ' album reloads in place, since mbolRefreshOnly is True outside paging, so changes made in
        ' the entry show at once.
        Call objForm.ShowDialog(Me.ParentForm)
        Call Me.InfoRefresh(Me)

        Return objForm
    End Function

    ''' <summary>
    ''' Enables paging and writes both page labels, one page being one grid (half the spread).
    ''' Worked example with 30 boxes per spread and 45 images: on spread 0, Previous is off, Next is
    ''' on (30 &lt; 45), and the labels read "Page 001 of 003" and "Page 002 of 003". On spread 1,
    ''' Next is off (60 &lt; 45 is false), the left label reads "Page 003 of 003" and the right one
    ''' is blank.
    ''' </summary>
    Protected Overridable Sub Update_Control()

        Dim bolEnableButton As Boolean

        bolEnableButton = False
        If Me.mintPage_No > 0 Then
            bolEnableButton = True
        End If
        Me.ctlPagePrev.Enabled = bolEnableButton

        bolEnableButton = False
        If ((Me.mintPage_No + 1) * Me.mintControl_Total) < Me.mintImage_Total And Me.mintImage_Total > 0 Then
            bolEnableButton = True
        End If
        Me.ctlPageNext.Enabled = bolEnableButton


        ' Reduces to (mintPage_No * 2) + 1, the left page, whenever mintControl_Total is above 0.
        Dim intPageNumberCurrent As Integer = (Math.Ceiling((Me.mintPage_No * Me.mintControl_Total) / (Me.mintControl_Total / 2))) + 1
        ' Rounded up to whole pages, at least 1: 45 images at 15 per page gives 3.
        Dim intPageNumbers As Integer = Math.Max(Math.Ceiling(CType(Me.mintImage_Total, Double) / (Me.mintControl_Total / 2)), 1)


        ' The "000" format pads the number to three digits, and a page number above 999 simply
        ' prints wider.
        Me.ctlLabel1.Text = "Page " & intPageNumberCurrent.ToString("000") & " of " & intPageNumbers.ToString("000")
        ' The right label is blank when the last page falls on the left grid. With three pages,
        ' for example, spread 1 shows page 3 on the left and nothing on the right.
        If (intPageNumberCurrent + 1) <= intPageNumbers Then
            Me.ctlLabel2.Text = "Page " & (intPageNumberCurrent + 1).ToString("000") & " of " & intPageNumbers.ToString("000")
        Else
            Me.ctlLabel2.Text = ""
        End If
    End Sub

    Private Sub mdpMain_Activated(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles MyBase.Activated
        Try
        Catch objExcpt As System.Exception
            Call [Global].mobjApp.HandleError(objExcpt, Me)
        Finally
        End Try
    End Sub

    Private Sub mdpMain_Closed(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles MyBase.Closed
        Try
            '-----------------------------------------------------
            ' Close Database Connection
            '-----------------------------------------------------
            If Not [Global].mobjConnection Is Nothing AndAlso Not [Global].mobjConnection.Database Is Nothing Then
                ' The database connection is closed first, while the globals still point at it.
                ' The application object and the connection are then dropped and a collection is
                ' forced.
                Call [Global].mobjConnection.Database.ConnectionClose()
            End If

            '-----------------------------------------------------
            ' Destroy Objects
            '-----------------------------------------------------
            If Not [Global].mobjApp Is Nothing Then
                [Global].mobjApp.mobjFormMain = Nothing
            End If
            [Global].mobjApp = Nothing
            [Global].mobjConnection = Nothing
            Call GC.Collect()

        Catch objExcpt As System.Exception
            Call [Global].mobjApp.HandleError(objExcpt, Me)
        Finally
        End Try

    End Sub

    Private Sub mdpMain_Load(ByVal vobjSender As Object, ByVal vobjEventArgs As System.EventArgs) Handles MyBase.Load
        ' DirStartup is the parent of the startup folder, because the path is cut at its last
        ' separator. A startup path ending in \App\Bin therefore gives the path ending in \App.
        Try
            '-----------------------------------------------------
            ' Set Default Directory
            '-----------------------------------------------------
            [Global].mobjApp.DirStartup = System.Windows.Forms.Application.StartupPath.Substring(0, System.Windows.Forms.Application.StartupPath.LastIndexOf(IO.Path.DirectorySeparatorChar))
            ' DirLocal defaults to this fixed folder and is replaced only when the database
            ' (BUCKSPY.db, which SetupDBConnection opens in DirLocal) is not there.
            [Global].mobjApp.DirLocal = "C:\RenroVex"

            '------------------------------------------------------------------------------------------
            ' SET LOCAL DIRECTORY
            '------------------------------------------------------------------------------------------
            If System.IO.File.Exists([Global].mobjApp.DirLocal & "\" & "BUCKSPY.db") Then
                ' Do Nothing
            Else
                ' The parent of common app data is checked first and the parent of the startup
                ' folder second, so the latter wins when both hold the database. DirLocal is set
                ' to the folder holding it, where SetupDBConnection opens it.
                If System.IO.File.Exists(System.Windows.Forms.Application.CommonAppDataPath & "\..\" & "BUCKSPY.db") Then
                    ' As with DirStartup, the folder is taken as the parent by cutting at the last
                    ' separator. This is the same folder the \..\ test above looked in.
                    [Global].mobjApp.DirLocal = System.Windows.Forms.Application.CommonAppDataPath.Substring(0, System.Windows.Forms.Application.CommonAppDataPath.LastIndexOf(IO.Path.DirectorySeparatorChar))
                End If
                If System.IO.File.Exists(System.Windows.Forms.Application.StartupPath & "\..\" & "BUCKSPY.db") Then
                    [Global].mobjApp.DirLocal = System.Windows.Forms.Application.StartupPath.Substring(0, System.Windows.Forms.Application.StartupPath.LastIndexOf(IO.Path.DirectorySeparatorChar))
                End If
            End If

            '-----------------------------------------------------
            ' Check if program is already opened
            '-----------------------------------------------------
            If StartModule.IsApplicationOpen() Then
                ' A second running copy closes this form before any setup or database work is
                ' done.
                Call Me.Close()
                Exit Sub
            End If

            '----------------------------------------------------------------------------
            ' Open Form
            '----------------------------------------------------------------------------
            Try
                '-----------------------------------------------------
                ' Display Cursor
                '-----------------------------------------------------
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                Dim objFormSplash As New dlgSplash
                ' The splash dialog is modal, so the setup steps wait for it to close.
                Call objFormSplash.ShowDialog(Me)
                [Global].mobjApp.mobjFormMain = Me
                ' Setup runs in a fixed order: the config file, then the database connection
                ' opened in DirLocal, then the global values, then the database update. Later
                ' steps read tables through that connection.
                StartModule.SetupConfigFile()
                '-----------------------------------------------------
                ' Setup database connection
                '-----------------------------------------------------
                StartModule.SetupDBConnection()

                '-----------------------------------------------------
                ' Setup Global Appliation values
                '-----------------------------------------------------
                StartModule.SetupGlobalAppValues()

                Call StartModule.Execute_UpdateDatabase()

                ' Disable Menu's (after the update, which creates APP_JOURNAL)
                Call Me.DisableMenuItems()

                '-----------------------------------------------------
                ' Delete Appentry records if there are record with
                ' BCK flags (backup flags) and the Journal ID has been changed
                ' to 0
                '-----------------------------------------------------
                Call StartModule.Execute_CleanUp()

                '-----------------------------------------------------
                ' Get Database values
                '-----------------------------------------------------
                Call Me.InfoRefresh_DatabaseData("PRODUCT_DB_VERSION", mstrProduct_DB_Version)

                '-----------------------------------------------------
                ' Get Application Data
                '-----------------------------------------------------
                Call Me.InfoRefresh_AppData()

                ' Startup opens journal 1. Putting it in Values lets InfoSave_Journal and
                ' InfoRefresh read it from there.
                mintJournal_ID = 1
                Me.Values.Add(mintJournal_ID)

                ' Creates the journal row if it is missing. This happens before the first refresh
                ' and before any entry lookup reads its TYPEJOURNAL_ID.
                Call Me.InfoSave_Journal()


                ' Refresh and Display Form
                Call Me.InfoRefresh(Me)
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

                '-----------------------------------------------------
                ' Display Product Activation
                '-----------------------------------------------------
                If CheckForProductActivation() Then
                    ' CheckForProductActivation is True when no registered GUID was loaded. The
                    ' activation dialog is shown in that case, and the same check afterwards
                    ' decides whether the form closes.
                    Call DisplayProductActivation()
                End If
                
                '-----------------------------------------------------
                ' Closed if the program is not activated
                '-----------------------------------------------------
                If CheckForProductActivation() Then
                    Call Me.Close()
                End If

            Catch objExcpt As System.Exception

                ' An error during setup stops the remaining steps. The cursor is reset and the
                ' error is reported, and nothing here closes the form.
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                Call [Global].mobjApp.HandleError(objExcpt, Me)

                Try
                    ' Do nothing
                Catch objEXcpt2 As Exception

                    Call [Global].mobjApp.HandleError(objEXcpt2, Me)
                End Try
            End Try


        Catch objExcpt As System.Exception
            Call [Global].mobjApp.HandleError(objExcpt, Me)
        Finally
        End Try
    End Sub

    Private Function CheckForProductActivation() As Boolean
        Dim bolActivation As Boolean = False

        ' True means activation is needed. The GUID is set only when the INI value matched a
        ' REGISTERED_PRODUCT row.
        If mstrProduct_GUID.Length = 0 Then
            bolActivation = True
        End If

        Return bolActivation
    End Function

    Friend Sub DisableMenuItems()

        '-----------------------------------------------------
        ' Disable Menu Items
        '-----------------------------------------------------
        Dim objDO_App_Main As New BS_DO_App_Main.TBL_APP_JOURNAL
        objDO_App_Main.Populate(DBNull.Value)
        Dim objDataView As New System.Data.DataView(objDO_App_Main.DataSet.APP_JOURNAL)
        objDataView.RowStateFilter = DataViewRowState.OriginalRows

        ' Journals
        objDataView.RowFilter = "JOURNAL_ID > 0"
        If objDataView.Count > 0 Then
        End If

    End Sub

    ' Display Product Activation
    Private Sub DisplayProductActivation()
        Dim objFormActivate As New dlgProductActivation
        Dim objDR As DialogResult
        objDR = objFormActivate.ShowDialog(Me)
        If objDR <> DialogResult.OK Then
            Try

            Catch objExcpt As Exception
            End Try
        End If

    End Sub

    Public Sub DummyFunctionUsedToCheckForThreads()

    End Sub
#End Region

#End Region

#Region "Form I/O"


    Public Sub InfoRefresh_AppData()

        Dim objDO_REGISTERED_PRODUCT As BS_DO_App_Main.TBL_REGISTERED_PRODUCT
        Dim objDS_REGISTERED_PRODUCT As BS_DO_App_Main.DS_REGISTERED_PRODUCT
        Dim objINI As New BS_BO_App_Main.INIFile
        objINI.mstrINIFileName = "App_Main.exe.ini"
        ' The INI file is read from DirLocal, so this must run after mdpMain_Load has chosen that
        ' folder and opened the database.
        objINI.mstrINIFilePath = [Global].mobjApp.DirLocal

        Dim vstrProduct_GUID As String = objINI.Read("appsettings", "PRODUCT_GUID", "")
        objDO_REGISTERED_PRODUCT = New BS_DO_App_Main.TBL_REGISTERED_PRODUCT
        objDS_REGISTERED_PRODUCT = New BS_DO_App_Main.DS_REGISTERED_PRODUCT
        ' An empty INI value, or one with no registration row, leaves the product fields as they
        ' were, which is empty at startup.
        If vstrProduct_GUID.Length > 0 Then
            objDO_REGISTERED_PRODUCT.Populate(vstrProduct_GUID)
            If objDO_REGISTERED_PRODUCT.DataSet.Tables(0).Rows.Count > 0 Then
                Me.mstrProduct_GUID = vstrProduct_GUID
                Dim objRow As BS_DO_App_Main.DS_REGISTERED_PRODUCT.REGISTERED_PRODUCTRow
                objRow = DirectCast(objDO_REGISTERED_PRODUCT.DataSet.Tables(0).Rows(0), BS_DO_App_Main.DS_REGISTERED_PRODUCT.REGISTERED_PRODUCTRow)
                ' PRODUCT_TYPE_ID is kept as a string. InfoRefresh_ProductType looks it up and
                ' copies it to the global only when it is numeric.
                Me.mstrProduct_Type = objRow.PRODUCT_TYPE_ID.ToString

                If Not objRow.IsAPPLICATION_INSTALLED_DATENull Then
                    Me.mstrProduct_DateTime = objRow.APPLICATION_INSTALLED_DATE.ToString
                End If

                If Not objRow.IsUSER_IDNull Then
                    Me.mstrWebSite_UserID = objRow.USER_ID.ToString
                End If


                ' The install date is parsed only when IsDate accepts the stored text. Otherwise
                ' PRODUCT_DATETIME keeps its previous value.
                If IsDate(Me.mstrProduct_DateTime) Then
                    [Global].mobjApp.PRODUCT_DATETIME = CDate(Me.mstrProduct_DateTime)
                End If

                ' This runs last because it needs mstrProduct_Type. It throws when the type has no
                ' row, which skips the rest of the startup steps in mdpMain_Load.
                Me.InfoRefresh_ProductType()
            End If
        End If
    End Sub

  
    Public Sub InfoRefresh_DatabaseData(ByVal vstrKey As String, ByRef rstrValue As String)
        Dim objTBLApp As New BS_DO_App_Main.TBL_APP_DATA

        '-----------------------------------------------------
        ' Get Application Data
        '-----------------------------------------------------
        objTBLApp.Populate(vstrKey)

        ' rstrValue is left as passed when the key has no row or a null value, so callers set
        ' their default beforehand. For example, mstrProduct_DB_Version then stays empty.
        If objTBLApp.DataSet.Tables(0).Rows.Count > 0 Then
            Dim objRow As BS_DO_App_Main.DS_APP_DATA.APP_DATARow
            objRow = DirectCast(objTBLApp.DataSet.Tables(0).Rows(0), BS_DO_App_Main.DS_APP_DATA.APP_DATARow)

            If Not objRow.IsAPP_VALUENull Then
                rstrValue = objRow.APP_VALUE
            End If
        End If
    End Sub

    Private Sub InfoRefresh_ProductType()
        ' Get Trial Information
        Dim objTBL_REGISTERED_PRODUCT_TYPES As New BS_DO_App_Main.TBL_REGISTERED_PRODUCT_TYPES
        objTBL_REGISTERED_PRODUCT_TYPES.Populate(Me.mstrProduct_Type)

        If objTBL_REGISTERED_PRODUCT_TYPES.DataSet.REGISTERED_PRODUCT_TYPES.Rows.Count > 0 Then
            Dim objRow As BS_DO_App_Main.DS_REGISTERED_PRODUCT_TYPES.REGISTERED_PRODUCT_TYPESRow
            objRow = DirectCast(objTBL_REGISTERED_PRODUCT_TYPES.DataSet.REGISTERED_PRODUCT_TYPES.Rows(0), _
             BS_DO_App_Main.DS_REGISTERED_PRODUCT_TYPES.REGISTERED_PRODUCT_TYPESRow)
            ' TRIAL_NODAYS may be null, and a null leaves the trial-days string as it was.
            If Not objRow.IsTRIAL_NODAYSNull Then
                Me.mstrProduct_Trial_NoDays = objRow.TRIAL_NODAYS.ToString

            End If
        Else
            Throw New System.Exception("Unknown Product Type")
        End If

        ' Save Global Values
        If IsNumeric(Me.mstrProduct_Type) Then
            ' The globals are set only from numeric strings, so an empty product type or
            ' trial-days value leaves the matching global unchanged.
            [Global].mobjApp.PRODUCT_TYPE_ID = Me.mstrProduct_Type
        End If

        If IsNumeric(Me.mstrProduct_Trial_NoDays) Then
            [Global].mobjApp.PRODUCT_NODAYS_TRIAL = Me.mstrProduct_Trial_NoDays
        End If

    End Sub

#End Region

#Region "Form I/O"

    '----------------------------------------------------------------------------------------------------
    ' Description   : Save Data
    '----------------------------------------------------------------------------------------------------
    Public Overrides Sub InfoSave(ByVal vobjSender As Object)
        ' Save App Data

        Call Me.InfoSave_AppData()

        ' Registration data is written first, then the journal row is created if it is missing.
        ' InfoSave_Journal does not change an existing journal.
        Call Me.InfoSave_Journal()

    End Sub

    Private Sub InfoSave_AppData()
        Dim bolIsUpdate As Boolean = False
        ' Application Data
        Dim objDO_REGISTERED_PRODUCT As New BS_DO_App_Main.TBL_REGISTERED_PRODUCT
        ' Looks up the registration row for the current GUID. Whether a row exists decides between
        ' carrying its values forward and writing first-run values.
        objDO_REGISTERED_PRODUCT.Populate(Me.mstrProduct_GUID)
        Dim objRow As BS_DO_App_Main.DS_REGISTERED_PRODUCT.REGISTERED_PRODUCTRow

        Dim vobjAPPLICATION_CONTACTED_FIRST As Object
        Dim vobjAPPLICATION_CONTACTED_LAST As Object
        Dim vobjAPPLICATION_CONTACTED_NOTIMES As Object
        Dim vobjAPPLICATION_FLAG_AUTODOWNLOAD As Object
        Dim vobjAPPLICATION_INSTALLED_DATE As Object
        Dim vobjAPPLICATION_INSTALLED_NOTIMES As Object
        Dim vobjAPPLICATION_VERSION_CURRENT As Object
        Dim vobjAPPLICATION_VERSION_MOSTRECENT As Object

        Dim vobjSERVICES_FLAG_BACKUP As Object
        Dim vobjSERVICES_FLAG_GIS As Object
        Dim vobjSERVICES_FLAG_SUPPORT As Object
        Dim vobjSERVICES_FLAG_SUPPORT_LEVEL As Object
        Dim vobjSERVICES_FLAG_UPDATE As Object
        Dim vobjSERVICES_FLAG_WEATHER As Object

        Dim vstrSYSTEM_PHYSICAL_ADDRESS As Object

        Dim vobjUSER_FIRSTCONTACTED As Object
        Dim vobjUSER_LASTCONTACTED As Object
        Dim vobjUSER_NOSUPPORTHOURS_TOTAL As Object
        Dim vobjUSER_NOSUPPORTHOURS_USED As Object

        If CType(objDO_REGISTERED_PRODUCT.DataSet, BS_DO_App_Main.DS_REGISTERED_PRODUCT).REGISTERED_PRODUCT.Rows.Count > 0 Then
            objRow = DirectCast(CType(objDO_REGISTERED_PRODUCT.DataSet, BS_DO_App_Main.DS_REGISTERED_PRODUCT).REGISTERED_PRODUCT.Rows(0), BS_DO_App_Main.DS_REGISTERED_PRODUCT.REGISTERED_PRODUCTRow)
            bolIsUpdate = True
            ' Each non-null column is copied so that InsertUpdate writes it back unchanged. Null
            ' columns stay Nothing in their variables and go through as Nothing.
            If Not objRow.IsAPPLICATION_CONTACTED_FIRSTNull Then vobjAPPLICATION_CONTACTED_FIRST = objRow.APPLICATION_CONTACTED_FIRST
            If Not objRow.IsAPPLICATION_CONTACTED_LASTNull Then vobjAPPLICATION_CONTACTED_LAST = objRow.APPLICATION_CONTACTED_LAST
            If Not objRow.IsAPPLICATION_CONTACTED_NOTIMESNull Then vobjAPPLICATION_CONTACTED_NOTIMES = objRow.APPLICATION_CONTACTED_NOTIMES
            If Not objRow.IsAPPLICATION_FLAG_AUTODOWNLOADNull Then vobjAPPLICATION_FLAG_AUTODOWNLOAD = objRow.APPLICATION_FLAG_AUTODOWNLOAD
            If Not objRow.IsAPPLICATION_INSTALLED_DATENull Then vobjAPPLICATION_INSTALLED_DATE = objRow.APPLICATION_INSTALLED_DATE
            If Not objRow.IsAPPLICATION_INSTALLED_NOTIMESNull Then vobjAPPLICATION_INSTALLED_NOTIMES = objRow.APPLICATION_INSTALLED_NOTIMES
            If Not objRow.IsAPPLICATION_VERSION_CURRENTNull Then vobjAPPLICATION_VERSION_CURRENT = objRow.APPLICATION_VERSION_CURRENT
            If Not objRow.IsAPPLICATION_VERSION_MOSTRECENTNull Then vobjAPPLICATION_VERSION_MOSTRECENT = objRow.APPLICATION_VERSION_MOSTRECENT

            If Not objRow.IsSERVICES_FLAG_BACKUPNull Then vobjSERVICES_FLAG_BACKUP = objRow.SERVICES_FLAG_BACKUP
            If Not objRow.IsSERVICES_FLAG_GISNull Then vobjSERVICES_FLAG_GIS = objRow.SERVICES_FLAG_GIS
            If Not objRow.IsSERVICES_FLAG_SUPPORTNull Then vobjSERVICES_FLAG_SUPPORT = objRow.SERVICES_FLAG_SUPPORT
            If Not objRow.IsSERVICES_FLAG_SUPPORT_LEVELNull Then vobjSERVICES_FLAG_SUPPORT_LEVEL = objRow.SERVICES_FLAG_SUPPORT_LEVEL
            If Not objRow.IsSERVICES_FLAG_WEATHERNull Then vobjSERVICES_FLAG_WEATHER = objRow.SERVICES_FLAG_WEATHER
            If Not objRow.IsSERVICES_FLAG_UPDATENull Then vobjSERVICES_FLAG_UPDATE = objRow.SERVICES_FLAG_UPDATE

            ' The physical address is read fresh on every save, as are the machine name, user name
            ' and OS version passed in the call below.
            vstrSYSTEM_PHYSICAL_ADDRESS = [Global].mobjApp.GetPhysicalAddress

            If Not objRow.IsUSER_FIRSTCONTACTEDNull Then vobjUSER_FIRSTCONTACTED = objRow.USER_FIRSTCONTACTED
            If Not objRow.IsUSER_LASTCONTACTEDNull Then vobjUSER_LASTCONTACTED = objRow.USER_LASTCONTACTED
            If Not objRow.IsUSER_NOSUPPORTHOURS_TOTALNull Then vobjUSER_NOSUPPORTHOURS_TOTAL = objRow.USER_NOSUPPORTHOURS_TOTAL
            If Not objRow.IsUSER_NOSUPPORTHOURS_USEDNull Then vobjUSER_NOSUPPORTHOURS_USED = objRow.USER_NOSUPPORTHOURS_USED
        Else
            ' A new record gets its first contact, last contact and install date set to the
            ' current time as "yyyy-MM-dd HH:mm:ss" text, and the other fields go in as Nothing.
            vobjAPPLICATION_CONTACTED_FIRST = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
            vobjAPPLICATION_CONTACTED_LAST = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
            vobjAPPLICATION_INSTALLED_DATE = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
            vstrSYSTEM_PHYSICAL_ADDRESS = [Global].mobjApp.GetPhysicalAddress
        End If

        ' The last argument is the insert flag: True when no row was found and False when the row
        ' is updated.
        objDO_REGISTERED_PRODUCT.InsertUpdate(Me.mstrProduct_GUID, vobjAPPLICATION_FLAG_AUTODOWNLOAD, vobjAPPLICATION_CONTACTED_FIRST, _
        vobjAPPLICATION_CONTACTED_LAST, vobjAPPLICATION_CONTACTED_NOTIMES, vobjAPPLICATION_INSTALLED_DATE, _
        vobjAPPLICATION_INSTALLED_NOTIMES, vobjAPPLICATION_VERSION_CURRENT, vobjAPPLICATION_VERSION_MOSTRECENT, _
        objRow.PRODUCT_GUID_DATE_GENERATED, mstrProduct_Type, vobjSERVICES_FLAG_BACKUP, vobjSERVICES_FLAG_GIS, _
        vobjSERVICES_FLAG_SUPPORT, vobjSERVICES_FLAG_SUPPORT_LEVEL, vobjSERVICES_FLAG_UPDATE, _
        vobjSERVICES_FLAG_WEATHER, System.Environment.MachineName, System.Environment.UserName, vstrSYSTEM_PHYSICAL_ADDRESS, _
        System.Environment.OSVersion.ToString, Me.mstrWebSite_UserID, vobjUSER_FIRSTCONTACTED, _
        vobjUSER_LASTCONTACTED, vobjUSER_NOSUPPORTHOURS_TOTAL, vobjUSER_NOSUPPORTHOURS_USED, Not bolIsUpdate)

        '-----------------------------------------------------
        ' Save Product to INI files
        '-----------------------------------------------------
        Dim objINI As New BS_BO_App_Main.INIFile
        objINI.mstrINIFileName = "App_Main.exe.ini"
        objINI.mstrINIFilePath = [Global].mobjApp.DirLocal
        ' The GUID is mirrored to the INI file that InfoRefresh_AppData reads at the next start.
        objINI.Write("appsettings", "PRODUCT_GUID", Me.mstrProduct_GUID)
    End Sub

    Public Sub InfoSave_DatabaseData(ByVal vstrDesc As String, ByVal vstrKey As String, ByVal vstrValue As String)

        Dim bolIsUpdate As Boolean = False


        Dim objTBLDatabase As New BS_DO_App_Main.TBL_APP_DATA

        '-----------------------------------------------------
        ' CHECK IF RECORD EXISTS
        ' IF EXISTS THEN UPDATE
        ' IF NOT EXISTS THEN INSERT
        '-----------------------------------------------------
        objTBLDatabase.Populate(vstrKey)
        ' An existing key is updated and a new one is inserted. The value is then also written to
        ' the INI appsettings section under the same key, so the file and the table hold the same
        ' value.
        If objTBLDatabase.DataSet.Tables(0).Rows.Count > 0 Then
            bolIsUpdate = True
        End If


        '-----------------------------------------------------
        ' Insert/Update Record
        '-----------------------------------------------------
        objTBLDatabase.InsertUpdate(vstrDesc, vstrKey, vstrValue, Not bolIsUpdate)


        '-----------------------------------------------------
        ' Save Local Info
        '-----------------------------------------------------
        Dim objINI As New BS_BO_App_Main.INIFile
        objINI.mstrINIFileName = "App_Main.exe.ini"
        objINI.mstrINIFilePath = [Global].mobjApp.DirLocal
        objINI.Write("appsettings", vstrKey, vstrValue)

    End Sub

    Public Sub InfoSave_Journal()
        Dim bolIsUpdate As Boolean
        Dim vobjTYPEJOURNAL_ID As Object = 2
        '-----------------------------------------------------
        ' Declare local variables
        '-----------------------------------------------------

        Dim objTBLApp As New BS_DO_App_Main.TBL_APP_JOURNAL

        ' Values(0), when present, overrides mintJournal_ID, so the journal saved is the one the
        ' form was opened with.
        If Values.Count >= 1 AndAlso Values(0) IsNot Nothing Then
            mintJournal_ID = Me.Values(0)
        End If

        bolIsUpdate = False
        objTBLApp.Populate(mintJournal_ID)
        ' A journal row is only inserted here, never updated, so an existing journal is left as it
        ' is. bolIsUpdate is still False at this point, so the insert flag passed is True.
        If objTBLApp.DataSet.APP_JOURNAL.Rows.Count <= 0 Then
            objTBLApp.InsertUpdate("", "", "", Nothing, Nothing, "", "", "", Nothing, Nothing, _
            "Deer Diary", Nothing, Nothing, Nothing, mintJournal_ID, "Deer Diary", Nothing, vobjTYPEJOURNAL_ID, Not bolIsUpdate)
        End If

    End Sub
#End Region

End Class
