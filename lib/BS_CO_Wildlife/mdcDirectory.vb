''' <summary>
''' The directory windows: the rows of a directory table for the journal in Values(0), listed with
''' the shared rows of journal 0 when that is another journal, and the fields of one row to add
''' (New), change (double-click a row when mbolListView_DoubleClick_OpenEdit, else select it), save
''' and delete. A new row goes to the window's journal; a changed or deleted row keeps the journal
''' it was read from. A derived window names its list columns and fields in its constructor and
''' reads and writes its table through Rows, NextID, SaveRow and DeleteRow.
''' </summary>
Public MustInherit Class mdcDirectory
    Inherits BS_CTRL_Base.FormDialog

    ''' <summary>
    ''' When True, a double-click opens a row in the fields and a plain selection does not. When
    ''' False, selecting a row opens it.
    ''' </summary>
    Public mbolListView_DoubleClick_OpenEdit As Boolean
    Public WithEvents ctlList As New BS_CTRL_Base.ListView
    Public WithEvents ctlNew As New BS_CTRL_Base.Button
    Public WithEvents ctlSave As New BS_CTRL_Base.Button
    Public WithEvents ctlDelete As New BS_CTRL_Base.Button
    Public WithEvents ctlClose As New BS_CTRL_Base.Button
    ''' <summary>
    ''' This is the journal read by the last InfoRefresh. InfoSave adds new rows to it, so the list
    ''' and the save agree.
    ''' </summary>
    Private mintJournal_ID As Integer
    Private mstrTitle As String
    Private mstrKey As String
    ''' <summary>
    ''' Holds every field in the order added. Its count places the next field, and Value, InfoEdit
    ''' and InfoClear walk it by control Name.
    ''' </summary>
    Private mobjFields As New List(Of Control)
    Private mobjRequired As New List(Of Control)
    ''' <summary>
    ''' The sorted view behind the list. List indexes are taken as positions in it.
    ''' </summary>
    Private mobjView As DataView
    ''' <summary>
    ''' The row shown in the fields for change, or Nothing while a new row is being entered.
    ''' InfoSave and Value both depend on it.
    ''' </summary>
    Private mrowEdit As DataRow

    ''' <summary>vstrKey is the table's key column beside JOURNAL_ID.</summary>
    Protected Sub New(ByVal vstrTitle As String, ByVal vstrKey As String)
        mstrTitle = vstrTitle
        mstrKey = vstrKey
        ctlList.View = View.Details
        ctlList.FullRowSelect = True
        ctlList.GridLines = True
        ctlList.MultiSelect = False
        ctlList.HideSelection = False
        ctlList.SetBounds(12, 12, 436, 200)
        Dim lastrButtons() As String = {"&New", "&Save", "&Delete", "&Close"}
        Dim lactlButtons() As BS_CTRL_Base.Button = {ctlNew, ctlSave, ctlDelete, ctlClose}
        For lintButton As Integer = 0 To 3
            lactlButtons(lintButton).Text = lastrButtons(lintButton)
            lactlButtons(lintButton).SetBounds(460, 12 + lintButton * 30, 88, 24)
        Next
        ctlClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Controls.AddRange(New Control() {ctlList, ctlNew, ctlSave, ctlDelete, ctlClose})
        CancelButton = ctlClose
        ClientSize = New Size(560, 224)
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = vstrTitle
    End Sub

    ''' <summary>The rows of the table for one journal.</summary>
    Protected MustOverride Function Rows(ByVal vintJournal_ID As Integer) As DataTable
    ''' <summary>The next free key of the table for one journal.</summary>
    Protected MustOverride Function NextID(ByVal vintJournal_ID As Integer) As Object
    ''' <summary>
    ''' InfoSave calls this with vbolInsert True, the window's journal and NextID's key for a new
    ''' row. For a change, it passes the row's own journal and key. The entered values are read with
    ''' Value.
    ''' </summary>
    Protected MustOverride Sub SaveRow(ByVal vobjJournal_ID As Object, ByVal vobjID As Object, ByVal vbolInsert As Boolean)
    ''' <summary>
    ''' This is given the journal and key of the row to delete, both taken from that row.
    ''' </summary>
    Protected MustOverride Sub DeleteRow(ByVal vobjJournal_ID As Object, ByVal vobjID As Object)

    ''' <summary>The journal whose directory this is.</summary>
    Protected Overridable Function Journal_ID() As Integer
        Return CInt(Values(0))
    End Function

    Protected Sub AddColumn(ByVal vstrText As String, ByVal vstrField As String, ByVal vintPctWidth As Integer)
        Dim lctlHeader As New BS_CTRL_Base.ListView_ColumnHeader
        lctlHeader.Text = vstrText
        lctlHeader.Field = vstrField
        ' The first column's Field also sets the list's sort order in InfoRefresh.
        lctlHeader.PctWidth = vintPctWidth
        ctlList.Columns.Add(lctlHeader)
    End Sub

    ''' <summary>
    ''' The box is returned so that a derived window can set its options, as mdcDirProperty does for
    ''' Acres.
    ''' </summary>
    Protected Function AddField(ByVal vstrCaption As String, ByVal vstrColumn As String, Optional ByVal vbolRequired As Boolean = False) As BS_CTRL_Base.TextBox
        Dim lctlBox As New BS_CTRL_Base.TextBox
        PlaceField(vstrCaption, vstrColumn, vbolRequired, lctlBox)
        Return lctlBox
    End Function

    ''' <summary>A choice from vtblList (may be given later with FillList); the list column shows its text.</summary>
    Protected Function AddList(ByVal vstrCaption As String, ByVal vstrColumn As String, ByVal vtblList As DataTable, ByVal vintIndexColumn As Integer, ByVal vintDataColumn As Integer, Optional ByVal vbolRequired As Boolean = False) As BS_CTRL_Base.ComboBox
        Dim lctlList As New BS_CTRL_Base.ComboBox
        lctlList.DropDownStyle = ComboBoxStyle.DropDownList
        PlaceField(vstrCaption, vstrColumn, vbolRequired, lctlList)
        If vtblList IsNot Nothing Then FillList(lctlList, vtblList, vintIndexColumn, vintDataColumn)
        Return lctlList
    End Function

    Protected Sub FillList(ByVal vctlList As BS_CTRL_Base.ComboBox, ByVal vtblList As DataTable, ByVal vintIndexColumn As Integer, ByVal vintDataColumn As Integer)
        ' InfoRefresh and ItemIndex cast this DataSource to a DataTable and read its ItemIndex and
        ' ItemData columns, the same ones bound here as value and text.
        vctlList.DataSource = vctlList.ProcessDataView(New DataView(vtblList), vintIndexColumn, vintDataColumn, -1, -1)
        vctlList.DisplayMember = "ItemData"
        vctlList.ValueMember = "ItemIndex"
    End Sub

    Private Sub PlaceField(ByVal vstrCaption As String, ByVal vstrColumn As String, ByVal vbolRequired As Boolean, ByVal vctlField As Control)
        ' Fields stack 28 pixels apart below the list: the first at 224, the third at 280. With
        ' five fields, the last sits at 336 and the window becomes 376 high.
        Dim lintTop As Integer = 224 + mobjFields.Count * 28
        Dim lctlCaption As New BS_CTRL_Base.Label
        lctlCaption.Text = vstrCaption & ":"
        lctlCaption.SetBounds(12, lintTop + 3, 120, 20)
        ' The column name lets Value, InfoEdit and InfoRefresh find the field, and the caption in
        ' Tag makes InfoValid's message. Value stops at the first match, so two fields must not
        ' share a column.
        vctlField.Name = vstrColumn
        vctlField.Tag = vstrCaption
        vctlField.SetBounds(136, lintTop, 312, 20)
        mobjFields.Add(vctlField)
        If vbolRequired Then mobjRequired.Add(vctlField)
        Controls.Add(lctlCaption)
        Controls.Add(vctlField)
        ClientSize = New Size(560, lintTop + 40)
    End Sub

    ''' <summary>
    ''' What is entered for the column; for a column without a field, the value of the row being
    ''' changed, so that saving keeps it. Nothing for an empty field.
    ''' </summary>
    Protected Function Value(ByVal vstrColumn As String) As Object
        Dim lctlField As Control = Nothing
        For Each lctlItem As Control In mobjFields
            If lctlItem.Name = vstrColumn Then
                lctlField = lctlItem
                Exit For
            End If
        Next
        If lctlField Is Nothing Then
            ' When the column has no field, a new row gets Nothing and a changed row keeps its
            ' stored value, which may be DBNull.
            If mrowEdit Is Nothing Then
                Return Nothing
            Else
                Return mrowEdit(vstrColumn)
            End If
        End If
        If TypeOf lctlField Is ComboBox Then
            Dim lobjValue As Object = CType(lctlField, ComboBox).SelectedValue
            ' A choice with no value, either null or DBNull, counts as empty, so InfoValid can
            ' flag a required list.
            If lobjValue Is Nothing OrElse IsDBNull(lobjValue) Then
                Return Nothing
            Else
                Return lobjValue
            End If
        End If
        ' Text is trimmed, so a blank or all-space entry counts as empty.
        If lctlField.Text.Trim.Length = 0 Then
            Return Nothing
        Else
            Return lctlField.Text.Trim
        End If
    End Function

    Public Overrides Sub InfoRefresh(ByVal vobjSender As Object)
        mintJournal_ID = Journal_ID()
        Dim lobjJournal As New TBL_APP_JOURNAL
        lobjJournal.Populate(mintJournal_ID)
        ' The journal's name is added to the title only when its row is found. Otherwise the title
        ' stays as it was.
        If lobjJournal.DataSet.APP_JOURNAL.Rows.Count > 0 Then Text = mstrTitle & " - " & CType(lobjJournal.DataSet.APP_JOURNAL.Rows(0), DS_APP_JOURNAL.APP_JOURNALRow).NAME_OF_JOURNAL.ToString.Trim

        Dim ltblRows As DataTable = Rows(mintJournal_ID)
        ' Journal 0's shared rows are merged only for another journal, so journal 0 itself is not
        ' listed twice.
        If mintJournal_ID <> 0 Then ltblRows.Merge(Rows(0))
        ' A chosen value is listed by its text, in the column <COLUMN>_TEXT.
        For Each lctlField As BS_CTRL_Base.ComboBox In mobjFields.OfType(Of BS_CTRL_Base.ComboBox)()
            ltblRows.Columns.Add(lctlField.Name & "_TEXT", GetType(String))
            For Each lrowRow As DataRow In ltblRows.Rows
                ' A value not in the list, or DBNull, gives ItemIndex -1, which Math.Max raises to
                ' 0, so the row shows the first item's text.
                lrowRow(lctlField.Name & "_TEXT") = CType(lctlField.DataSource, DataTable).Rows(Math.Max(ItemIndex(lctlField, lrowRow(lctlField.Name)), 0))("ItemData")
            Next
        Next
        mobjView = New DataView(ltblRows)
        ' Rows are sorted by the first column's field, for example LAST_NAME for people.
        mobjView.Sort = CType(ctlList.Columns(0), BS_CTRL_Base.ListView_ColumnHeader).Field
        ctlList.DataSource = mobjView
    End Sub

    ''' <summary>The index of the item of the choice whose value is vobjValue, or -1.</summary>
    Private Function ItemIndex(ByVal vctlList As BS_CTRL_Base.ComboBox, ByVal vobjValue As Object) As Integer
        If IsDBNull(vobjValue) Then Return -1
        Dim ltblList As DataTable = CType(vctlList.DataSource, DataTable)
        For lintItem As Integer = 0 To ltblList.Rows.Count - 1
            ' Keys are compared as text, so a number such as 3 matches the item "3", and a key
            ' string such as "0:3" matches too.
            If ltblList.Rows(lintItem)("ItemIndex").ToString = vobjValue.ToString Then Return lintItem
        Next
        Return -1
    End Function

    ''' <summary>Empties the fields for a new row.</summary>
    Public Overrides Sub InfoClear(ByVal vobjSender As Object)
        mrowEdit = Nothing
        For Each lctlField As Control In mobjFields
            If TypeOf lctlField Is ComboBox Then
                ' Each list goes back to its first item. An empty list is left as it is.
                If CType(lctlField, ComboBox).Items.Count > 0 Then CType(lctlField, ComboBox).SelectedIndex = 0
            Else
                lctlField.Text = ""
            End If
        Next
    End Sub

    ''' <summary>Shows a row in the fields, to be changed and saved.</summary>
    Private Sub InfoEdit(ByVal vrowRow As DataRow)
        mrowEdit = vrowRow
        For Each lctlField As Control In mobjFields
            If TypeOf lctlField Is ComboBox Then
                ' A stored value missing from the list shows the first item instead, so saving
                ' without a change writes that item's value.
                CType(lctlField, ComboBox).SelectedIndex = Math.Max(ItemIndex(CType(lctlField, BS_CTRL_Base.ComboBox), vrowRow(lctlField.Name)), 0)
            Else
                ' DBNull prints as an empty string, so a null column shows a blank field.
                lctlField.Text = vrowRow(lctlField.Name).ToString.Trim
            End If
        Next
    End Sub

    Public Overrides Sub InfoValid(ByVal vobjSender As Object)
        For Each lctlField As Control In mobjRequired
            ' The message is built from the caption, for example "Please enter the first name."
            ' The first empty required field stops the save.
            If Value(lctlField.Name) Is Nothing Then Throw New Exception("[INPUTERROR]Please enter the " & CStr(lctlField.Tag).ToLower & ".")
        Next
    End Sub

    Public Overrides Sub InfoSave(ByVal vobjSender As Object)
        ' When no row is being changed, the row is new and goes under the window's journal with
        ' the next key.
        If mrowEdit Is Nothing Then
            SaveRow(mintJournal_ID, NextID(mintJournal_ID), True)
        Else
            ' A changed row keeps its own journal, so a shared row of journal 0 is saved back to
            ' journal 0.
            SaveRow(mrowEdit("JOURNAL_ID"), mrowEdit(mstrKey), False)
        End If
    End Sub

    ''' <summary>Deletes the row chosen in the list, or else the row in the fields.</summary>
    Public Overrides Sub InfoDelete(ByVal vobjSender As Object)
        Dim lrowRow As DataRow
        ' A row selected in the list takes precedence over the row in the fields.
        If ctlList.SelectedIndices.Count > 0 Then
            lrowRow = mobjView(ctlList.SelectedIndices(0)).Row
        Else
            lrowRow = mrowEdit
        End If
        If lrowRow Is Nothing Then Throw New Exception("[INPUTERROR]Please choose the entry to delete.")
        ' The row's own journal is passed, as in InfoSave. No confirmation is asked here.
        DeleteRow(lrowRow("JOURNAL_ID"), lrowRow(mstrKey))
    End Sub

    Private Sub mdcDirectory_Load(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles MyBase.Load
        Try
            ' Refresh comes first because it fills the lists that InfoClear then selects from, and
            ' the columns that UpdateColumnWidths sizes.
            InfoRefresh(Me)
            InfoClear(Me)
            ctlList.UpdateColumnWidths()
        Catch lobjException As Exception
            mobjApp.HandleError(lobjException, Me)
        End Try
    End Sub

    Private Sub ctlList_DoubleClick(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles ctlList.DoubleClick
        Try
            ' In this mode only a double-click opens a row. In the other mode, selection does.
            If mbolListView_DoubleClick_OpenEdit AndAlso ctlList.SelectedIndices.Count > 0 Then InfoEdit(mobjView(ctlList.SelectedIndices(0)).Row)
        Catch lobjException As Exception
            mobjApp.HandleError(lobjException, Me)
        End Try
    End Sub

    Private Sub ctlList_SelectedIndexChanged(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles ctlList.SelectedIndexChanged
        Try
            If Not mbolListView_DoubleClick_OpenEdit AndAlso ctlList.SelectedIndices.Count > 0 Then InfoEdit(mobjView(ctlList.SelectedIndices(0)).Row)
        Catch lobjException As Exception
            mobjApp.HandleError(lobjException, Me)
        End Try
    End Sub

    Private Sub ctlNew_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles ctlNew.Click
        Try
            ' The selection is cleared so Delete falls back to the row in the fields, which
            ' InfoClear has just dropped.
            ctlList.SelectedIndices.Clear()
            InfoClear(Me)
            If mobjFields.Count > 0 Then mobjFields(0).Focus()
        Catch lobjException As Exception
            mobjApp.HandleError(lobjException, Me)
        End Try
    End Sub

    Private Sub ctlSave_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles ctlSave.Click
        Try
            ' A failing step, such as an empty required field, stops the rest, so the entered
            ' values stay for correction. After a save, the list is reloaded and the fields are
            ' emptied for a new row.
            InfoValid(Me)
            InfoSave(Me)
            InfoRefresh(Me)
            InfoClear(Me)
        Catch lobjException As Exception
            mobjApp.HandleError(lobjException, Me)
        End Try
    End Sub

    Private Sub ctlDelete_Click(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles ctlDelete.Click
        Try
            ' After a delete, the list is reloaded and the fields are emptied.
            InfoDelete(Me)
            InfoRefresh(Me)
            InfoClear(Me)
        Catch lobjException As Exception
            mobjApp.HandleError(lobjException, Me)
        End Try
    End Sub
End Class
