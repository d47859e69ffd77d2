''' <summary>
''' A journal's summary (the journal in Values(0)): name, type, dates and number of entries. The
''' Delete Journal button, hidden unless the caller shows it, closes the window with Yes.
''' </summary>
Public Class dlgSummary
    Inherits BS_CTRL_Base.FormDialog

    Public Label6 As New BS_CTRL_Base.Label
    Public WithEvents ctlBTN_DeleteJournal As New BS_CTRL_Base.Button
    Public WithEvents ctlClose As New BS_CTRL_Base.Button
    ''' <summary>
    ''' The five value labels, by line: name, type, created, last modified and entries. InfoRefresh
    ''' writes them by these indexes.
    ''' </summary>
    Private mactlValues(4) As BS_CTRL_Base.Label

    Public Sub New()
        Dim lastrCaptions() As String = {"Name:", "Type:", "Created:", "Last modified:", "Entries:"}
        Label6.Text = "Journal Summary"
        Label6.Font = New Font(Font.FontFamily, 10, FontStyle.Bold)
        Label6.SetBounds(12, 8, 416, 36)
        Controls.Add(Label6)
        ' Each line is 22 pixels below the last, so the fifth line sits at 52 + 4 * 22 = 140 and
        ' ends at 160, above the buttons at 168.
        For lintLine As Integer = 0 To 4
            Dim lctlCaption As New BS_CTRL_Base.Label
            lctlCaption.Text = lastrCaptions(lintLine)
            lctlCaption.SetBounds(12, 52 + lintLine * 22, 100, 20)
            mactlValues(lintLine) = New BS_CTRL_Base.Label
            mactlValues(lintLine).SetBounds(116, 52 + lintLine * 22, 312, 20)
            Controls.Add(lctlCaption)
            Controls.Add(mactlValues(lintLine))
        Next
        ctlBTN_DeleteJournal.Text = "&Delete Journal"
        ctlBTN_DeleteJournal.DialogResult = System.Windows.Forms.DialogResult.Yes
        ctlBTN_DeleteJournal.SetBounds(232, 168, 112, 24)
        ' The button stays hidden until the caller sets Visible, so otherwise Close is the only
        ' button on offer.
        ctlBTN_DeleteJournal.Visible = False
        ctlClose.Text = "&Close"
        ctlClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        ctlClose.SetBounds(348, 168, 80, 24)
        Controls.Add(ctlBTN_DeleteJournal)
        Controls.Add(ctlClose)
        ' Escape clicks Close, which closes the window with Cancel.
        CancelButton = ctlClose
        ClientSize = New Size(440, 204)
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Text = "Journal Summary"
    End Sub

    Public Overrides Sub InfoRefresh(ByVal vobjSender As Object)
        Dim lobjJournal As New TBL_APP_JOURNAL
        lobjJournal.Populate(Values(0))
        ' With no journal row, this exception reaches the Load handler, so the labels stay empty.
        If lobjJournal.DataSet.APP_JOURNAL.Rows.Count = 0 Then Throw New Exception("The journal " & Values(0).ToString & " was not found.")
        Dim lrowJournal As DS_APP_JOURNAL.APP_JOURNALRow = lobjJournal.DataSet.APP_JOURNAL.Rows(0)
        Dim lobjType As New TBL_CODE_TYPEJOURNAL
        lobjType.Populate(lrowJournal.TYPEJOURNAL_ID)
        Dim lobjEntries As New TBL_APP_ENTRY_JOURNAL
        ' The entry count below is the number of rows this loads for the journal.
        lobjEntries.Populate(Nothing, Nothing, Values(0))

        mactlValues(0).Text = lrowJournal.NAME_OF_JOURNAL.ToString.Trim
        ' The type label is left blank when no type row is found for the journal's TYPEJOURNAL_ID.
        If lobjType.DataSet.CODE_TYPEJOURNAL.Rows.Count > 0 Then mactlValues(1).Text = CType(lobjType.DataSet.CODE_TYPEJOURNAL.Rows(0), DS_CODE_TYPEJOURNAL.CODE_TYPEJOURNALRow).CODE_DESC.ToString
        mactlValues(2).Text = lrowJournal.DATE_CREATED.ToString
        mactlValues(3).Text = lrowJournal.DATE_LC.ToString
        mactlValues(4).Text = lobjEntries.DataSet.APP_ENTRY_JOURNAL.Rows.Count.ToString
    End Sub

    Private Sub dlgSummary_Load(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles MyBase.Load
        Try
            ' The summary is read once, when the window loads, so Values(0) must hold the journal
            ' before the window is shown.
            InfoRefresh(Me)
        Catch lobjException As Exception
            ' Any failure in InfoRefresh, such as a missing journal, goes to HandleError with this
            ' window.
            mobjApp.HandleError(lobjException, Me)
        End Try
    End Sub
End Class
