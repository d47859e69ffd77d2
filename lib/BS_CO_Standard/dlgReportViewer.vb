''' <summary>
''' A print preview of its Report (any System.Drawing.Printing.PrintDocument), one page at a time
''' with Previous and Next, and Print, which asks the system print dialog for the printer first.
''' </summary>
Public Class dlgReportViewer
    Inherits BS_CTRL_Base.FormDialog

    Public WithEvents ctlPreview As New System.Windows.Forms.PrintPreviewControl
    Public WithEvents ctlPrint As New BS_CTRL_Base.Button
    Public WithEvents ctlPrevious As New BS_CTRL_Base.Button
    Public WithEvents ctlNext As New BS_CTRL_Base.Button
    Public WithEvents ctlPage As New BS_CTRL_Base.Label
    Public WithEvents ctlClose As New BS_CTRL_Base.Button
    Private ReadOnly mctlBar As New System.Windows.Forms.Panel

    Private WithEvents mobjReport As System.Drawing.Printing.PrintDocument
    ''' <summary>The number of pages the report gave when it was last previewed or printed.</summary>
    Private mintPages As Integer
    ''' <summary>
    ''' The report's own print controller: Mono's preview leaves its preview controller on the
    ''' report, so Print puts this one back first (on Windows it is the same one).
    ''' </summary>
    Private mobjPrintController As System.Drawing.Printing.PrintController

    Public Sub New()
        Text = "Print Preview"
        ctlPrint.Text = "&Print..."
        ctlPrint.SetBounds(8, 8, 88, 24)
        ctlPrevious.Text = "< P&revious"
        ctlPrevious.SetBounds(112, 8, 88, 24)
        ctlNext.Text = "&Next >"
        ctlNext.SetBounds(204, 8, 88, 24)
        ctlPrevious.Enabled = False
        ctlNext.Enabled = False
        ctlPage.SetBounds(304, 12, 160, 20)
        ctlClose.Text = "&Close"
        ctlClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        ctlClose.SetBounds(624, 8, 88, 24)
        ctlClose.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        mctlBar.SetBounds(0, 0, 720, 40)
        mctlBar.Dock = System.Windows.Forms.DockStyle.Top
        mctlBar.Controls.AddRange(New System.Windows.Forms.Control() {ctlPrint, ctlPrevious, ctlNext, ctlPage, ctlClose})
        ctlPreview.Dock = System.Windows.Forms.DockStyle.Fill
        ' The preview is added first, so that it fills what the bar leaves.
        Controls.AddRange(New System.Windows.Forms.Control() {ctlPreview, mctlBar})
        CancelButton = ctlClose
        ClientSize = New Size(720, 880)
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    End Sub

    Public Property Report() As Object
        Get
            Return mobjReport
        End Get
        Set(ByVal vobjValue As Object)
            mobjReport = CType(vobjValue, System.Drawing.Printing.PrintDocument)
            mobjPrintController = mobjReport.PrintController
            ctlPreview.Document = mobjReport
        End Set
    End Property

    ''' <summary>The report's pages are counted each time it is drawn, for the preview or the printer.</summary>
    Private Sub mobjReport_BeginPrint(ByVal vobjSender As Object, ByVal vobjEventArgs As System.Drawing.Printing.PrintEventArgs) Handles mobjReport.BeginPrint
        mintPages = 0
    End Sub

    Private Sub mobjReport_QueryPageSettings(ByVal vobjSender As Object, ByVal vobjEventArgs As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles mobjReport.QueryPageSettings
        mintPages += 1
    End Sub

    Private Sub mobjReport_EndPrint(ByVal vobjSender As Object, ByVal vobjEventArgs As System.Drawing.Printing.PrintEventArgs) Handles mobjReport.EndPrint
        ShowPage()
    End Sub

    ''' <summary>Tells which page is shown and allows only the moves that lead to a page.</summary>
    Private Sub ShowPage()
        ctlPage.Text = "Page " & (ctlPreview.StartPage + 1) & " of " & mintPages
        ctlPrevious.Enabled = ctlPreview.StartPage > 0
        ctlNext.Enabled = ctlPreview.StartPage + 1 < mintPages
    End Sub

    Private Sub ctlPrevious_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles ctlPrevious.Click
        Try
            ctlPreview.StartPage -= 1
            ShowPage()
        Catch objExcpt As Exception
            BS_BO_App_Main.mobjApp.HandleError(objExcpt, Me)
        End Try
    End Sub

    Private Sub ctlNext_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles ctlNext.Click
        Try
            ctlPreview.StartPage += 1
            ShowPage()
        Catch objExcpt As Exception
            BS_BO_App_Main.mobjApp.HandleError(objExcpt, Me)
        End Try
    End Sub

    ''' <summary>The system print dialog chooses the printer; OK prints the report there.</summary>
    Private Sub ctlPrint_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles ctlPrint.Click
        Try
            Using lobjDialog As New System.Windows.Forms.PrintDialog
                lobjDialog.Document = mobjReport
                lobjDialog.UseEXDialog = True
                If lobjDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                    mobjReport.PrintController = mobjPrintController
                    mobjReport.Print()
                End If
            End Using
        Catch objExcpt As Exception
            BS_BO_App_Main.mobjApp.HandleError(objExcpt, Me)
        End Try
    End Sub
End Class
