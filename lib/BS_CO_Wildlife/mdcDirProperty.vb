''' <summary>The properties of a journal (DIR_PROPERTY); their locations are kept by mdcDirLocation.</summary>
Public Class mdcDirProperty
    Inherits mdcDirectory

    Private mobjTable As New TBL_DIR_PROPERTY

    Public Sub New()
        MyBase.New("Properties", "PROPERTY_ID")
        ' Properties are listed by name, since that is the first column's field.
        AddColumn("Property", "PROPERTY_NAME", 40)
        AddColumn("City", "CITY", 30)
        AddColumn("State", "STATE", 15)
        AddColumn("Acres", "ACRES", 15)
        AddField("Name", "PROPERTY_NAME", True)
        AddField("Address", "ADDRESS")
        AddField("City", "CITY")
        AddField("State", "STATE")
        ' This is the only field given input limits. AddField returns the box so that they can be
        ' set here.
        With AddField("Acres", "ACRES")
            .AllowAlpha = False
            .AllowSpace = False
            .AllowNegative = False
        End With
        AddField("Notes", "NOTES")
    End Sub

    Protected Overrides Function Rows(ByVal vintJournal_ID As Integer) As DataTable
        ' For any other journal, the base window merges journal 0's properties into this table.
        mobjTable.Populate(vintJournal_ID, Nothing)
        Return mobjTable.DataSet.DIR_PROPERTY
    End Function

    Protected Overrides Function NextID(ByVal vintJournal_ID As Integer) As Object
        Return mobjTable.GetNextPrimaryKey(vintJournal_ID)
    End Function

    Protected Overrides Sub SaveRow(ByVal vobjJournal_ID As Object, ByVal vobjID As Object, ByVal vbolInsert As Boolean)
        ' LATITUDE and LONGITUDE have no fields, so Value keeps the values of the row being
        ' changed and passes Nothing for a new property.
        mobjTable.InsertUpdate(Value("ACRES"), Value("ADDRESS"), Value("CITY"), vobjJournal_ID, Value("LATITUDE"), Value("LONGITUDE"), Value("NOTES"), vobjID, Value("PROPERTY_NAME"), Value("STATE"), vbolInsert)
    End Sub

    Protected Overrides Sub DeleteRow(ByVal vobjJournal_ID As Object, ByVal vobjID As Object)
        ' A property of journal 0 is deleted from journal 0, since the base window passes the
        ' row's own JOURNAL_ID.
        mobjTable.Delete(vobjJournal_ID, vobjID)
    End Sub
End Class
