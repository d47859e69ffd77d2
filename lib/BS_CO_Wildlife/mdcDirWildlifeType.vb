''' <summary>The wildlife types of a journal (DIR_WILDLIFE).</summary>
Public Class mdcDirWildlifeType
    Inherits mdcDirectory

    Private mobjTable As New TBL_DIR_WILDLIFE

    Public Sub New()
        MyBase.New("Wildlife Types", "WILDLIFE_ID")
        ' Wildlife types are listed by name, since that is the first column's field.
        AddColumn("Wildlife", "WILDLIFE_NAME", 40)
        AddColumn("Description", "DESCRIPTION", 60)
        ' Name is the only required field.
        AddField("Name", "WILDLIFE_NAME", True)
        AddField("Description", "DESCRIPTION")
    End Sub

    Protected Overrides Function Rows(ByVal vintJournal_ID As Integer) As DataTable
        ' For any other journal, the base window merges journal 0's wildlife types into this
        ' table.
        mobjTable.Populate(vintJournal_ID, Nothing)
        Return mobjTable.DataSet.DIR_WILDLIFE
    End Function

    Protected Overrides Function NextID(ByVal vintJournal_ID As Integer) As Object
        Return mobjTable.GetNextPrimaryKey(vintJournal_ID)
    End Function

    Protected Overrides Sub SaveRow(ByVal vobjJournal_ID As Object, ByVal vobjID As Object, ByVal vbolInsert As Boolean)
        ' Both text columns have fields, so a blank description is saved as Nothing.
        mobjTable.InsertUpdate(Value("DESCRIPTION"), vobjJournal_ID, vobjID, Value("WILDLIFE_NAME"), vbolInsert)
    End Sub

    Protected Overrides Sub DeleteRow(ByVal vobjJournal_ID As Object, ByVal vobjID As Object)
        ' The row's own journal is passed, so a shared type is deleted from journal 0.
        mobjTable.Delete(vobjJournal_ID, vobjID)
    End Sub
End Class
