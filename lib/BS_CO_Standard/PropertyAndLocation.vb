''' <summary>
''' The choice of a property of a journal and of one of its locations. The lists hold the rows of
''' the journal mobjJOURNAL_ID and the shared rows of journal 0, as the directories list them; the
''' locations are those of the chosen property. The chosen rows' keys are in the mobj* fields
''' (Nothing for no choice), and InfoSave is raised when the user changes the choice.
''' </summary>
Public Class PropertyAndLocation
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Set this before InfoRefresh: it picks the journal whose properties and locations, with the
    ''' shared rows, are listed.
    ''' </summary>
    Public mobjJOURNAL_ID As Object
    Public mobjPROPERTY_ID As Object
    ''' <summary>
    ''' A property is known by this and mobjPROPERTY_ID together, as both the list's PROPERTY_KEY
    ''' and the location filter use the pair.
    ''' </summary>
    Public mobjPROPERTY_JOURNAL_ID As Object
    Public mobjLOCATION_ID As Object
    Public WithEvents ctlProperty As New BS_CTRL_Base.ComboBox
    Public WithEvents ctlLocation As New BS_CTRL_Base.ComboBox
    ''' <summary>
    ''' True while code fills or clears the lists, so the SelectedIndexChanged handlers neither take
    ''' a choice nor raise InfoSave for changes the user did not make.
    ''' </summary>
    Private mbolLoading As Boolean

    Public Event InfoSave(ByVal vobjSender As Object)

    Public Sub New()
        Size = New Size(320, 48)
        Dim lintTop As Integer = 0
        ' Two rows 24 pixels apart, each a 120-wide label with its list to the right, the list
        ' stretching with the control's width.
        For Each lobjPair As KeyValuePair(Of String, BS_CTRL_Base.ComboBox) In New KeyValuePair(Of String, BS_CTRL_Base.ComboBox)() { _
            New KeyValuePair(Of String, BS_CTRL_Base.ComboBox)("Property:", ctlProperty), New KeyValuePair(Of String, BS_CTRL_Base.ComboBox)("Location:", ctlLocation)}
            Dim lctlLabel As New BS_CTRL_Base.Label
            lctlLabel.Text = lobjPair.Key
            lctlLabel.TextAlign = ContentAlignment.MiddleLeft
            lctlLabel.SetBounds(0, lintTop, 120, 24)
            lobjPair.Value.DropDownStyle = ComboBoxStyle.DropDownList
            lobjPair.Value.SetBounds(120, lintTop + 1, 200, 21)
            lobjPair.Value.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            Controls.Add(lctlLabel)
            Controls.Add(lobjPair.Value)
            lintTop += 24
        Next
    End Sub

    ''' <summary>Lists the journal's properties and locations, choosing those the mobj* fields name.</summary>
    Public Sub InfoRefresh(ByVal vobjSender As Object)
        Dim lobjProperties As New TBL_DIR_PROPERTY
        lobjProperties.PopulateWithShared(mobjJOURNAL_ID)
        Dim ltblProperties As DataTable = lobjProperties.DataSet.DIR_PROPERTY
        ' The computed column joins the key parts as text, e.g. journal 0, property 5 gives "0:5";
        ' Fill compares it with the same join of the mobj fields, and when those are Nothing the
        ' text ":" matches no row, so the blank item is chosen.
        ltblProperties.Columns.Add("PROPERTY_KEY", GetType(String), "Convert(JOURNAL_ID, 'System.String') + ':' + Convert(PROPERTY_ID, 'System.String')")
        ltblProperties.DefaultView.Sort = "PROPERTY_NAME"
        Fill(ctlProperty, ltblProperties.DefaultView, "PROPERTY_KEY", "PROPERTY_NAME", mobjPROPERTY_JOURNAL_ID & ":" & mobjPROPERTY_ID)
        ' Fill ran with mbolLoading set, so the selection event did not fire; the locations and
        ' keys are taken here instead.
        Property_Chosen()
    End Sub

    ''' <summary>Empties the lists and the choice.</summary>
    Public Sub InfoClear()
        ' Clearing DataSource changes the selection, so the handlers are silenced first.
        mbolLoading = True
        ctlProperty.DataSource = Nothing
        ctlLocation.DataSource = Nothing
        mbolLoading = False
        mobjJOURNAL_ID = Nothing
        mobjPROPERTY_ID = Nothing
        mobjPROPERTY_JOURNAL_ID = Nothing
        mobjLOCATION_ID = Nothing
    End Sub

    ''' <summary>Fills a list with the view's rows (a blank item first) and chooses the item of vstrChosen.</summary>
    Private Sub Fill(ByVal vctlList As BS_CTRL_Base.ComboBox, ByVal vobjView As DataView, ByVal vstrKey As String, ByVal vstrText As String, ByVal vstrChosen As String)
        ' Row 0 of the list is the blank item, so the search starts at 1; a key found nowhere
        ' leaves index 0, no choice, and with several matches the last one wins.
        Dim ltblList As DataTable = vctlList.ProcessDataView(vobjView, vobjView.Table.Columns(vstrKey).Ordinal, vobjView.Table.Columns(vstrText).Ordinal, -1, -1)
        Dim lintChosen As Integer = 0
        For lintItem As Integer = 1 To ltblList.Rows.Count - 1
            If ltblList.Rows(lintItem)("ItemIndex").ToString = vstrChosen Then lintChosen = lintItem
        Next
        mbolLoading = True
        vctlList.DataSource = ltblList
        vctlList.DisplayMember = "ItemData"
        vctlList.ValueMember = "ItemIndex"
        ' SelectedIndex is set last, after the value and display members, while mbolLoading still
        ' holds the events back.
        vctlList.SelectedIndex = lintChosen
        mbolLoading = False
    End Sub

    ''' <summary>Takes the chosen property's keys and lists its locations.</summary>
    Private Sub Property_Chosen()
        ' The chosen item's value is the "journal:property" text; the blank item gives Nothing or
        ' DBNull, which counts as no property below.
        Dim lobjKey As Object = ctlProperty.SelectedValue
        mobjPROPERTY_ID = Nothing
        mobjPROPERTY_JOURNAL_ID = Nothing
        ' With no property chosen, this empty table with the two columns still lets Fill build a
        ' list holding only the blank item.
        Dim ltblLocations As New DataTable
        ltblLocations.Columns.Add("LOCATION_ID")
        ltblLocations.Columns.Add("LOCATION_NAME")
        If lobjKey IsNot Nothing AndAlso Not IsDBNull(lobjKey) Then
            ' "0:5" splits into journal 0 and property 5; both parts must be whole numbers, or
            ' CInt throws to the caller's handler.
            mobjPROPERTY_JOURNAL_ID = CInt(CStr(lobjKey).Split(":"c)(0))
            mobjPROPERTY_ID = CInt(CStr(lobjKey).Split(":"c)(1))
            Dim lobjLocations As New TBL_DIR_LOCATION
            lobjLocations.PopulateWithShared(mobjJOURNAL_ID)
            ltblLocations = lobjLocations.DataSet.DIR_LOCATION
            ' Both key parts filter the locations, so a location of journal 0's property 5 is not
            ' taken for another journal's property 5.
            ltblLocations.DefaultView.RowFilter = "PROPERTY_ID = " & mobjPROPERTY_ID & " AND PROPERTY_JOURNAL_ID = " & mobjPROPERTY_JOURNAL_ID
        End If
        ltblLocations.DefaultView.Sort = "LOCATION_NAME"
        Dim lstrLOCATION_ID As String
        ' The old location ID is kept across a change of property; if the new property has no such
        ' location, Fill chooses the blank item and Location_Chosen clears the field.
        If mobjLOCATION_ID Is Nothing Then
            lstrLOCATION_ID = ""
        Else
            lstrLOCATION_ID = CStr(mobjLOCATION_ID)
        End If
        Fill(ctlLocation, ltblLocations.DefaultView, "LOCATION_ID", "LOCATION_NAME", lstrLOCATION_ID)
        Location_Chosen()
    End Sub

    Private Sub Location_Chosen()
        Dim lobjKey As Object = ctlLocation.SelectedValue
        If lobjKey Is Nothing OrElse IsDBNull(lobjKey) Then
            mobjLOCATION_ID = Nothing
        Else
            mobjLOCATION_ID = CObj(CInt(lobjKey))
        End If
    End Sub

    Private Sub ctlProperty_SelectedIndexChanged(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles ctlProperty.SelectedIndexChanged
        If mbolLoading Then Exit Sub
        Try
            Property_Chosen()
            ' InfoSave is raised after the mobj fields are updated, so a listener reads the new
            ' keys.
            RaiseEvent InfoSave(Me)
        Catch lobjException As Exception
            ' Errors go to the program's handler, with the control's form as owner.
            mobjApp.HandleError(lobjException, FindForm())
        End Try
    End Sub

    Private Sub ctlLocation_SelectedIndexChanged(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs) Handles ctlLocation.SelectedIndexChanged
        If mbolLoading Then Exit Sub
        Try
            Location_Chosen()
            RaiseEvent InfoSave(Me)
        Catch lobjException As Exception
            mobjApp.HandleError(lobjException, FindForm())
        End Try
    End Sub
End Class
