''' <summary>
''' A journal's window: its name, its notes and its entries. Values(0) holds the JOURNAL_ID. While
''' the window is active the journal's menu is in the main menu. The notes box comes first among
''' the controls, so the Edit menu acts on it; changed notes are saved when the window closes.
''' </summary>
Public Class mdcJournal
    Inherits BS_CTRL_Base.FormMDIChild

    Public WithEvents ctlNotes As New BS_CTRL_Base.TextBox
    Public WithEvents ctlName As New BS_CTRL_Base.Label
    ''' <summary>
    ''' The entries list is bound to a sorted view in InfoRefresh.
    ''' </summary>
    Public WithEvents ctlEntries As New BS_CTRL_Base.ListView
    ''' <summary>
    ''' This ID is set in Load and again in InfoRefresh, and it is read by InfoSave and handed to
    ''' the menu bar.
    ''' </summary>
    Public mintJournal_ID As Integer
    ''' <summary>
    ''' The menu bar is created once, in Load, and only when the window is an MDI child. While it is
    ''' Nothing, Activated, Deactivate and FormClosing skip their menu work.
    ''' </summary>
    Public mobjStandardMenuBar As BS_CO_Standard.MenuBar

    Public Sub New()
        Dim lctlNotesCaption As New BS_CTRL_Base.Label
        Dim lctlEntriesCaption As New BS_CTRL_Base.Label
        Dim lctlColumnDate As New BS_CTRL_Base.ListView_ColumnHeader
        Dim lctlColumnDesc As New BS_CTRL_Base.ListView_ColumnHeader
        ' The name and notes stretch with the window's width. The entries list is also anchored to
        ' the bottom, so it takes all vertical growth.
        Const lintAnchorTLR As AnchorStyles = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right

        ClientSize = New Size(560, 400)
        ctlName.Font = New Font(Font.FontFamily, 12, FontStyle.Bold)
        ctlName.SetBounds(12, 8, 536, 24)
        ctlName.Anchor = lintAnchorTLR
        lctlNotesCaption.Text = "&Notes:"
        lctlNotesCaption.SetBounds(12, 38, 200, 16)
        ctlNotes.Multiline = True
        ctlNotes.ScrollBars = ScrollBars.Vertical
        ctlNotes.SetBounds(12, 56, 536, 72)
        ctlNotes.Anchor = lintAnchorTLR
        lctlEntriesCaption.Text = "&Entries:"
        lctlEntriesCaption.SetBounds(12, 138, 200, 16)
        lctlColumnDate.Text = "Date"
        lctlColumnDate.Field = "ENTRY_DATE"
        lctlColumnDate.DataType = "DATETIME"
        lctlColumnDate.Width = 140
        lctlColumnDesc.Text = "Description"
        lctlColumnDesc.Field = "ENTRY_DESC"
        lctlColumnDesc.PctWidth = 100
        ctlEntries.View = View.Details
        ctlEntries.FullRowSelect = True
        ctlEntries.GridLines = True
        ctlEntries.MultiSelect = False
        ctlEntries.Columns.AddRange(New ColumnHeader() {lctlColumnDate, lctlColumnDesc})
        ctlEntries.SetBounds(12, 156, 536, 232)
        ctlEntries.Anchor = lintAnchorTLR Or AnchorStyles.Bottom
        ' The notes box must stay the first control: the Edit menu acts on Controls(0).
        Controls.AddRange(New Control() {ctlNotes, ctlName, lctlNotesCaption, lctlEntriesCaption, ctlEntries})
        Text = "Journal"
    End Sub

    ''' <summary>Shows the journal's name, notes and entries, the newest entry first.</summary>
    Public Overrides Sub InfoRefresh(ByVal vobjSender As Object)
        ' The ID is re-read from Values on each refresh, so a refresh after Values changes shows
        ' that other journal.
        mintJournal_ID = CInt(Values(0))
        Dim lobjJournal As New TBL_APP_JOURNAL
        lobjJournal.Populate(mintJournal_ID)
        ' A journal that is not found raises an error; the window does not show empty fields.
        If lobjJournal.DataSet.APP_JOURNAL.Rows.Count = 0 Then Throw New Exception("The journal " & mintJournal_ID & " was not found.")
        Dim lrowJournal As DS_APP_JOURNAL.APP_JOURNALRow = lobjJournal.DataSet.APP_JOURNAL.Rows(0)
        Text = lrowJournal.NAME_OF_JOURNAL.ToString.Trim
        ctlName.Text = Text
        ctlNotes.Text = lrowJournal.COMMENT.ToString
        ' Setting the baseline to the loaded notes keeps HasValueChanged False until the user
        ' edits them. FormClosing relies on this to decide whether to save.
        ctlNotes.ValueOriginal = ctlNotes.Text

        Dim lobjEntries As New TBL_APP_ENTRY_JOURNAL
        ' This loads every entry of this journal. The view sorts by date, newest first, and
        ' entries on the same date are shown in ascending ENTRY_SEQ order: sequence 1 above
        ' sequence 2.
        lobjEntries.Populate(Nothing, Nothing, mintJournal_ID)
        Dim lobjView As New DataView(lobjEntries.DataSet.APP_ENTRY_JOURNAL)
        lobjView.Sort = "ENTRY_DATE DESC, ENTRY_SEQ"
        ctlEntries.DataSource = lobjView
        ctlEntries.UpdateColumnWidths()
    End Sub

    ''' <summary>Writes the notes back to the journal's row and marks it changed now (DATE_LC).</summary>
    Public Overrides Sub InfoSave(ByVal vobjSender As Object)
        ' The row is re-read and every column is passed back unchanged except DATE_LC, set to now,
        ' and COMMENT, taken from the notes box. If the row is gone, nothing is written and no
        ' error is raised.
        Dim lobjJournal As New TBL_APP_JOURNAL
        lobjJournal.Populate(mintJournal_ID)
        If lobjJournal.DataSet.APP_JOURNAL.Rows.Count = 0 Then Exit Sub
        With lobjJournal.DataSet.APP_JOURNAL.Rows(0)
            lobjJournal.InsertUpdate(.Item("ADDRESS_CITY"), .Item("ADDRESS_STATE"), .Item("ADDRESS_STREET"), .Item("DATE_CREATED"), Date.Now.ToString("yyyy-MM-dd HH:mm:ss"), _
                .Item("OWNER_EMAIL"), .Item("OWNER_FIRSTNAME"), .Item("OWNER_LASTNAME"), .Item("IMAGE_ID"), .Item("IMAGE_JOURNAL_ID"), .Item("JOURNAL_DESC"), _
                .Item("PROPERTY_ID"), .Item("PROPERTY_JOURNAL_ID"), ctlNotes.Text, mintJournal_ID, .Item("NAME_OF_JOURNAL"), .Item("PASSWORD"), .Item("TYPEJOURNAL_ID"), False)
        End With
        ' Resetting the baseline after the save stops a later close from saving the same notes
        ' again.
        ctlNotes.ValueOriginal = ctlNotes.Text
    End Sub

    Private Sub mdcJournal_Load(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles MyBase.Load
        Try
            ' Load takes the ID from Values when present, so that the menu bar gets it before
            ' InfoRefresh runs.
            If Values.Count > 0 Then mintJournal_ID = CInt(Values(0))
            If mobjStandardMenuBar Is Nothing AndAlso IsMdiChild Then
                mobjStandardMenuBar = New BS_CO_Standard.MenuBar
                mobjStandardMenuBar.mintJournal_ID = mintJournal_ID
                mobjStandardMenuBar.mobjParentForm = MdiParent
            End If
        Catch lobjException As Exception
            mobjApp.HandleError(lobjException, Me)
        End Try
    End Sub

    Private Sub mdcJournal_Activated(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles MyBase.Activated
        Try
            ' Each activation adds the journal's menu to the main menu, and each deactivation
            ' removes it.
            If mobjStandardMenuBar IsNot Nothing Then mobjStandardMenuBar.AddMenuItem()
        Catch lobjException As Exception
            mobjApp.HandleError(lobjException, Me)
        End Try
    End Sub

    Private Sub mdcJournal_Deactivate(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles MyBase.Deactivate
        Try
            If mobjStandardMenuBar IsNot Nothing Then mobjStandardMenuBar.RemoveMenuItem()
        Catch lobjException As Exception
            mobjApp.HandleError(lobjException, Me)
        End Try
    End Sub

    Private Sub mdcJournal_FormClosing(ByVal vobjSender As Object, ByVal vobjEventArgs As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Notes are saved only when they differ from the baseline. The menu is removed here as
            ' well, so it does not stay after the window is gone.
            If ctlNotes.HasValueChanged() Then InfoSave(Me)
            If mobjStandardMenuBar IsNot Nothing Then mobjStandardMenuBar.RemoveMenuItem()
        Catch lobjException As Exception
            ' Errors are reported but the close is not cancelled, so the window still closes if
            ' the save fails.
            mobjApp.HandleError(lobjException, Me)
        End Try
    End Sub
End Class
