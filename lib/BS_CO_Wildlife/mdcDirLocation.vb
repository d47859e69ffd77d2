''' <summary>
''' The locations of a journal (DIR_LOCATION), each on a property of the journal or of journal 0:
''' the property is kept in PROPERTY_JOURNAL_ID and PROPERTY_ID, chosen as "journal:property".
''' </summary>
Public Class mdcDirLocation
    Inherits mdcDirectory

    Private mobjTable As New TBL_DIR_LOCATION
    ''' <summary>
    ''' It is built with no list. InfoRefresh fills it on each refresh, before the base refresh
    ''' reads it.
    ''' </summary>
    Private mctlProperty As BS_CTRL_Base.ComboBox

    Public Sub New()
        MyBase.New("Locations", "LOCATION_ID")
        Dim lobjTypes As New TBL_CODE_TYPELOCATION
        lobjTypes.Populate(Nothing)
        AddColumn("Location", "LOCATION_NAME", 35)
        AddColumn("Property", "PROPERTY_KEY_TEXT", 35)
        AddColumn("Type", "TYPELOCATION_ID_TEXT", 30)
        AddField("Name", "LOCATION_NAME", True)
        mctlProperty = AddList("Property", "PROPERTY_KEY", Nothing, 0, 0, True)
        AddList("Type", "TYPELOCATION_ID", lobjTypes.DataSet.CODE_TYPELOCATION, 0, 1)
        AddField("Notes", "NOTES")
    End Sub

    ''' <summary>The properties to choose from are those of the journal and of journal 0.</summary>
    Public Overrides Sub InfoRefresh(ByVal vobjSender As Object)
        Dim lobjProperties As New TBL_DIR_PROPERTY
        lobjProperties.PopulateWithShared(Journal_ID())
        Dim ltblProperties As DataTable = lobjProperties.DataSet.DIR_PROPERTY
        AddKey(ltblProperties, "JOURNAL_ID")
        ltblProperties.DefaultView.Sort = "PROPERTY_NAME"
        ' This must run before MyBase.InfoRefresh, which reads this list to write
        ' PROPERTY_KEY_TEXT. ToTable passes the rows already sorted by name, since FillList wraps
        ' the table in a new view that has no sort.
        FillList(mctlProperty, ltblProperties.DefaultView.ToTable, ltblProperties.Columns("PROPERTY_KEY").Ordinal, ltblProperties.Columns("PROPERTY_NAME").Ordinal)
        MyBase.InfoRefresh(vobjSender)
    End Sub

    ''' <summary>Adds the column PROPERTY_KEY, "journal:property", from vstrJournalColumn and PROPERTY_ID.</summary>
    Private Shared Sub AddKey(ByVal vtblRows As DataTable, ByVal vstrJournalColumn As String)
        ' Example: journal 0 and property 3 give "0:3". Rows with no PROPERTY_ID keep a null key,
        ' which the base refresh shows as the first item's text.
        vtblRows.Columns.Add("PROPERTY_KEY", GetType(String))
        For Each lrowRow As DataRow In vtblRows.Rows
            If Not IsDBNull(lrowRow("PROPERTY_ID")) Then lrowRow("PROPERTY_KEY") = lrowRow(vstrJournalColumn).ToString & ":" & lrowRow("PROPERTY_ID").ToString
        Next
    End Sub

    Protected Overrides Function Rows(ByVal vintJournal_ID As Integer) As DataTable
        mobjTable.Populate(vintJournal_ID, Nothing)
        ' The key is built from PROPERTY_JOURNAL_ID rather than the location's own journal, so it
        ' matches the keys of the property list.
        AddKey(mobjTable.DataSet.DIR_LOCATION, "PROPERTY_JOURNAL_ID")
        Return mobjTable.DataSet.DIR_LOCATION
    End Function

    Protected Overrides Function NextID(ByVal vintJournal_ID As Integer) As Object
        Return mobjTable.GetNextPrimaryKey(vintJournal_ID)
    End Function

    Protected Overrides Sub SaveRow(ByVal vobjJournal_ID As Object, ByVal vobjID As Object, ByVal vbolInsert As Boolean)
        ' PROPERTY_KEY is required, so InfoValid has checked that it is set. For "0:3", element 1
        ' gives property 3 and element 0 gives its journal, 0. LATITUDE and LONGITUDE have no
        ' fields, so a change keeps the stored values and a new row passes Nothing.
        Dim lastrProperty() As String = CStr(Value("PROPERTY_KEY")).Split(":"c)
        mobjTable.InsertUpdate(vobjJournal_ID, Value("LATITUDE"), vobjID, Value("LOCATION_NAME"), Value("LONGITUDE"), Value("NOTES"), CInt(lastrProperty(1)), CInt(lastrProperty(0)), Value("TYPELOCATION_ID"), vbolInsert)
    End Sub

    Protected Overrides Sub DeleteRow(ByVal vobjJournal_ID As Object, ByVal vobjID As Object)
        mobjTable.Delete(vobjJournal_ID, vobjID)
    End Sub
End Class
