''' <summary>
''' The base of the journal entry windows: the entry's own fields go on the left (up to x = 300),
''' ctlImageViewer shows the entry's images on the right, one at a time, with Previous and Next
''' under it, and Close closes the window.
''' </summary>
Public Class dlgAbstractEntry
    Inherits BS_CTRL_Base.FormDialog

    Public WithEvents ctlImageViewer As New ImageViewer
    Public WithEvents ctlImagePrevious As New BS_CTRL_Base.Button
    Public WithEvents ctlImageNext As New BS_CTRL_Base.Button
    Public WithEvents ctlImageIndicator As New BS_CTRL_Base.Label
    Public WithEvents ctlClose As New BS_CTRL_Base.Button

    Public Sub New()
        Const lintAnchorBR As AnchorStyles = AnchorStyles.Bottom Or AnchorStyles.Right
        ' The size first, as the anchored controls keep their distances to the edges it gives.
        ClientSize = New Size(760, 492)
        ctlImageViewer.SetBounds(300, 12, 448, 400)
        ctlImageViewer.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        ctlImageViewer.BorderStyle = BorderStyle.FixedSingle
        ctlImageViewer.FlagReadOnly = True
        ctlImageViewer.FlagPerformBestFit = True
        ctlImageViewer.FlagDisplayBestFit = True
        ctlImagePrevious.Text = "< &Previous"
        ctlImagePrevious.SetBounds(300, 420, 88, 24)
        ctlImagePrevious.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        ctlImageIndicator.SetBounds(396, 424, 256, 20)
        ctlImageIndicator.TextAlign = ContentAlignment.MiddleCenter
        ctlImageIndicator.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        ctlImageNext.Text = "&Next >"
        ctlImageNext.SetBounds(660, 420, 88, 24)
        ctlImageNext.Anchor = lintAnchorBR
        ctlClose.Text = "&Close"
        ctlClose.DialogResult = DialogResult.Cancel
        ctlClose.SetBounds(660, 456, 88, 24)
        ctlClose.Anchor = lintAnchorBR
        Controls.AddRange(New Control() {ctlImageViewer, ctlImagePrevious, ctlImageIndicator, ctlImageNext, ctlClose})
        CancelButton = ctlClose
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
    End Sub

    ''' <summary>Tells which image is shown and allows only the moves that lead to an image.</summary>
    Private Sub ctlImageViewer_ImageDisplayed(ByVal vobjSender As Object) Handles ctlImageViewer.ImageDisplayed
        With ctlImageViewer
            If .mintIndex < 0 Then
                ctlImageIndicator.Text = "No image"
            Else
                ctlImageIndicator.Text = "Image " & (.mintIndex + 1) & " of " & .mobjImage_IDs.Count
            End If
            ctlImagePrevious.Enabled = .mintIndex > 0
            ctlImageNext.Enabled = .mintIndex + 1 < .mobjImage_IDs.Count
        End With
    End Sub

    Private Sub ctlImagePrevious_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles ctlImagePrevious.Click
        Try
            ctlImageViewer.DisplayImage(ctlImageViewer.mintIndex - 1)
        Catch lobjException As Exception
            mobjApp.HandleError(lobjException, Me)
        End Try
    End Sub

    Private Sub ctlImageNext_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles ctlImageNext.Click
        Try
            ctlImageViewer.DisplayImage(ctlImageViewer.mintIndex + 1)
        Catch lobjException As Exception
            mobjApp.HandleError(lobjException, Me)
        End Try
    End Sub
End Class

''' <summary>
''' Shows one image at a time of the images of an entry: mobjImage_IDs holds their ids, in order,
''' after InfoRefresh. The picture shown is the image's original (or its thumbnail when no original
''' is kept), best fit, titled with its file name.
''' </summary>
Public Class ImageViewer
    Inherits BS_CTRL_Base.PictureBox

    Public mobjImage_IDs As New ArrayList
    ''' <summary>The position in mobjImage_IDs of the image shown; -1 when none is.</summary>
    Public mintIndex As Integer = -1
    Private mobjImages As New BS_DO_App_Main.TBL_APP_ENTRY_JOURNAL_IMAGES

    ''' <summary>Raised each time DisplayImage has shown an image, or none.</summary>
    Public Event ImageDisplayed(ByVal vobjSender As Object)

    Public Sub New()
        Text = "No image to display."
    End Sub

    ''' <summary>Reads the ids of the entry's images; the first image is shown.</summary>
    Public Sub InfoRefresh(ByVal vobjENTRY_ID As Object, ByVal vobjJOURNAL_ID As Object)
        mobjImages.Populate(vobjENTRY_ID, Nothing, vobjJOURNAL_ID)
        mobjImage_IDs.Clear()
        For Each lobjRow As DataRow In mobjImages.DataSet.APP_ENTRY_JOURNAL_IMAGES.Rows
            mobjImage_IDs.Add(lobjRow("IMAGE_ID"))
        Next
        DisplayImage(0)
    End Sub

    ''' <summary>Shows the image at vintIndex in mobjImage_IDs; outside the list, no image.</summary>
    Public Sub DisplayImage(ByVal vintIndex As Integer)
        Dim lobjOld As Image = Image
        If vintIndex >= 0 AndAlso vintIndex < mobjImage_IDs.Count Then
            mintIndex = vintIndex
        Else
            mintIndex = -1
        End If
        Image = Nothing
        Title = ""
        If mintIndex >= 0 Then
            Dim lobjRow As DataRow = mobjImages.DataSet.APP_ENTRY_JOURNAL_IMAGES.Rows(mintIndex)
            Image = BS_DO_App_Main.TBL_APP_ENTRY_JOURNAL_IMAGES.Picture(lobjRow("IMAGE_ORIGINAL"), lobjRow("IMAGE_THUMBNAIL"))
            Title = lobjRow("ORIG_FILENAME").ToString
        End If
        If lobjOld IsNot Nothing Then lobjOld.Dispose()
        Update_ScrollBars()
        RaiseEvent ImageDisplayed(Me)
    End Sub
End Class
