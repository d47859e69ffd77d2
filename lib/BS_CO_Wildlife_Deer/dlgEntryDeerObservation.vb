''' <summary>
''' One deer observation entry (entry type 4): its date and description, its images, and what was
''' observed in the image shown: gender, estimated age and antler score. Values holds the entry
''' date, the ENTRY_ID, the ENTRY_SEQ and the JOURNAL_ID.
''' </summary>
Public Class dlgEntryDeerObservation
    Inherits BS_CTRL_Custom.dlgAbstractEntry

    ''' <summary>
    ''' The date and description labels are filled by InfoRefresh; the gender, age and antler-score
    ''' labels are filled by ctlImageViewer_ImageDisplayed for whichever image the viewer shows.
    ''' </summary>
    Public ctlDate As New BS_CTRL_Base.Label
    Public ctlDescription As New BS_CTRL_Base.Label
    Public ctlGender As New BS_CTRL_Base.Label
    Public ctlAge As New BS_CTRL_Base.Label
    Public ctlAntlerScore As New BS_CTRL_Base.Label
    ''' <summary>
    ''' Kept from InfoRefresh so that the image handler can look up observation rows for the same
    ''' entry and journal.
    ''' </summary>
    Private mobjEntry_ID As Object
    Private mobjJournal_ID As Object

    Public Sub New()
        ' Captions and value labels are paired by index. A Nothing value marks a heading or spacer
        ' line, and its caption then spans the full width: index 3, "In the image shown:", is 276
        ' pixels wide and has no value label.
        Dim lastrCaptions() As String = {"Date:", "Description:", "", "In the image shown:", "Gender:", "Estimated age:", "Antler score (B&C):"}
        Dim lactlValues() As BS_CTRL_Base.Label = {ctlDate, ctlDescription, Nothing, Nothing, ctlGender, ctlAge, ctlAntlerScore}
        For lintLine As Integer = 0 To lastrCaptions.Length - 1
            Dim lctlCaption As New BS_CTRL_Base.Label
            lctlCaption.Text = lastrCaptions(lintLine)
            ' With UseMnemonic off, an ampersand shows as written, as in "Antler score (B&C):" or
            ' in a stored description, instead of becoming an access-key underline.
            lctlCaption.UseMnemonic = False
            Dim lintWidth As Integer
            If lactlValues(lintLine) Is Nothing Then
                lintWidth = 276
            Else
                lintWidth = 116
            End If
            lctlCaption.SetBounds(12, 14 + lintLine * 28, lintWidth, 20)
            Controls.Add(lctlCaption)
            If lactlValues(lintLine) IsNot Nothing Then
                lactlValues(lintLine).SetBounds(132, 14 + lintLine * 28, 160, 20)
                lactlValues(lintLine).UseMnemonic = False
                Controls.Add(lactlValues(lintLine))
            End If
        Next
        ' The taller description label grows into the blank spacer line below it. It starts at y =
        ' 42 and ends at y = 90, which is also the bottom of that line's empty caption.
        ctlDescription.Height = 48
        Text = "Deer Observation"
    End Sub

    ''' <summary>Shows the entry that Values names and its first image.</summary>
    Public Overrides Sub InfoRefresh(ByVal vobjSender As Object)
        ' These fields must be set before the viewer is refreshed, because the ImageDisplayed
        ' handler reads them.
        mobjEntry_ID = Values(1)
        mobjJournal_ID = Values(3)
        Dim lobjEntry As New TBL_APP_ENTRY_JOURNAL
        lobjEntry.Populate(Nothing, mobjEntry_ID, mobjJournal_ID)
        ' An entry that is not found raises an error; the dialog does not show blank fields.
        If lobjEntry.DataSet.APP_ENTRY_JOURNAL.Rows.Count = 0 Then Throw New Exception("The entry " & mobjEntry_ID.ToString & " was not found.")
        Dim lobjRow As DataRow = lobjEntry.DataSet.APP_ENTRY_JOURNAL.Rows(0)
        ' A value that is not a date, such as a null, is shown as its raw text and is never passed
        ' to CDate.
        If IsDate(lobjRow("ENTRY_DATE")) Then
            ctlDate.Text = CDate(lobjRow("ENTRY_DATE")).ToLongDateString
        Else
            ctlDate.Text = lobjRow("ENTRY_DATE").ToString
        End If
        ctlDescription.Text = lobjRow("ENTRY_DESC").ToString
        Text = "Deer Observation - " & ctlDate.Text
        ' This runs last, after both IDs are stored, and loads the images of this entry.
        ctlImageViewer.InfoRefresh(mobjEntry_ID, mobjJournal_ID)
    End Sub

    ''' <summary>Shows the observation of the image now shown.</summary>
    Private Sub ctlImageViewer_ImageDisplayed(ByVal vobjSender As Object) Handles ctlImageViewer.ImageDisplayed
        Dim lobjObservation As New BS_DO_Wildlife.TBL_APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS
        Dim lobjBuck As New BS_DO_Wildlife.TBL_APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_MI_BUCK
        ' The fields are cleared first, so an image with no observation rows, or no image at all,
        ' shows blanks rather than the values of the previous image.
        ctlGender.Text = ""
        ctlAge.Text = ""
        ctlAntlerScore.Text = ""
        ' A negative index means no image is shown, so all three fields stay blank.
        If ctlImageViewer.mintIndex < 0 Then Exit Sub
        Dim lobjImage_ID As Object = ctlImageViewer.mobjImage_IDs(ctlImageViewer.mintIndex)
        lobjObservation.Populate(mobjEntry_ID, lobjImage_ID, mobjJournal_ID)
        If lobjObservation.DataSet.APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS.Rows.Count > 0 Then
            With CType(lobjObservation.DataSet.APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS.Rows(0), BS_DO_Wildlife.DS_APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS.APP_ENTRY_WILDLIFE_DEER_OBSERVATIONSRow)
                ' GENDER holds the first letter the loaders store.
                Dim lintGender As Integer = Array.IndexOf(New String() {"B", "D", "F", "U"}, .GENDER.ToString)
                ' The letter is matched by position against the parallel name array. "D" gives 1,
                ' which shows as "Doe". An unlisted letter such as "X" gives -1 and is shown as
                ' stored.
                If lintGender < 0 Then
                    ctlGender.Text = .GENDER.ToString
                Else
                    ctlGender.Text = New String() {"Buck", "Doe", "Fawn", "Unknown"}(lintGender)
                End If
                If .IsESTIMATED_AGENull Then
                    ctlAge.Text = ""
                Else
                    ' An age of 2.5 shows as "2.5 yrs.".
                    ctlAge.Text = .ESTIMATED_AGE.ToString & " yrs."
                End If
            End With
        End If
        ' The antler score comes from a separate table keyed the same way. Without a row, the
        ' label stays blank from the reset above, and the gender is not checked.
        lobjBuck.Populate(mobjEntry_ID, lobjImage_ID, mobjJournal_ID)
        If lobjBuck.DataSet.APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_MI_BUCK.Rows.Count > 0 Then
            ctlAntlerScore.Text = lobjBuck.DataSet.APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_MI_BUCK.Rows(0)("ANTLER_BC_UNOFFICIAL").ToString
        End If
    End Sub
End Class
