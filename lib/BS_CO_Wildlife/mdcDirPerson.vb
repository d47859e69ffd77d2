''' <summary>The people of a journal (DIR_PERSON).</summary>
Public Class mdcDirPerson
    Inherits mdcDirectory

    Private mobjTable As New TBL_DIR_PERSON

    Public Sub New()
        MyBase.New("People", "PERSON_ID")
        ' The first column also sorts the list, so people are listed by last name.
        AddColumn("Last Name", "LAST_NAME", 35)
        AddColumn("First Name", "FIRST_NAME", 35)
        AddColumn("Phone", "PHONE", 30)
        ' First name is the only required field, so a person can be saved with just that.
        AddField("First name", "FIRST_NAME", True)
        AddField("Last name", "LAST_NAME")
        AddField("Phone", "PHONE")
        AddField("E-mail", "EMAIL")
        AddField("Notes", "NOTES")
    End Sub

    Protected Overrides Function Rows(ByVal vintJournal_ID As Integer) As DataTable
        ' For any other journal, the base window merges journal 0's people into this table.
        mobjTable.Populate(vintJournal_ID, Nothing)
        Return mobjTable.DataSet.DIR_PERSON
    End Function

    Protected Overrides Function NextID(ByVal vintJournal_ID As Integer) As Object
        Return mobjTable.GetNextPrimaryKey(vintJournal_ID)
    End Function

    Protected Overrides Sub SaveRow(ByVal vobjJournal_ID As Object, ByVal vobjID As Object, ByVal vbolInsert As Boolean)
        ' Each column passed has a field, so blank fields are saved as Nothing and nothing is kept
        ' from the changed row.
        mobjTable.InsertUpdate(Value("EMAIL"), Value("FIRST_NAME"), vobjJournal_ID, Value("LAST_NAME"), Value("NOTES"), vobjID, Value("PHONE"), vbolInsert)
    End Sub

    Protected Overrides Sub DeleteRow(ByVal vobjJournal_ID As Object, ByVal vobjID As Object)
        mobjTable.Delete(vobjJournal_ID, vobjID)
    End Sub
End Class
