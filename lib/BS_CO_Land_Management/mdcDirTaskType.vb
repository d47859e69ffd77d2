''' <summary>The habitat task types of a journal (DIR_TASKTYPE).</summary>
Public Class mdcDirTaskType
    Inherits BS_CO_Wildlife.mdcDirectory

    ''' <summary>
    ''' One table object serves every override; Rows refills it for the journal each time it is
    ''' called.
    ''' </summary>
    Private mobjTable As New TBL_DIR_TASKTYPE

    Public Sub New()
        MyBase.New("Habitat Task Types", "TASKTYPE_ID")
        AddColumn("Task Type", "TASKTYPE_DESC", 45)
        AddColumn("Notes", "NOTES", 55)
        AddField("Task type", "TASKTYPE_DESC", True)
        AddField("Notes", "NOTES")
    End Sub

    Protected Overrides Function Rows(ByVal vintJournal_ID As Integer) As DataTable
        mobjTable.Populate(vintJournal_ID, Nothing)
        ' The typed DIR_TASKTYPE table of the same data set is returned, so its rows are those
        ' Populate just loaded.
        Return mobjTable.DataSet.DIR_TASKTYPE
    End Function

    Protected Overrides Function NextID(ByVal vintJournal_ID As Integer) As Object
        Return mobjTable.GetNextPrimaryKey(vintJournal_ID)
    End Function

    Protected Overrides Sub SaveRow(ByVal vobjJournal_ID As Object, ByVal vobjID As Object, ByVal vbolInsert As Boolean)
        ' The arguments follow InsertUpdate's order: journal, notes, description, key, insert
        ' flag; Value reads the fields added in New by their column names.
        mobjTable.InsertUpdate(vobjJournal_ID, Value("NOTES"), Value("TASKTYPE_DESC"), vobjID, vbolInsert)
    End Sub

    Protected Overrides Sub DeleteRow(ByVal vobjJournal_ID As Object, ByVal vobjID As Object)
        mobjTable.Delete(vobjJournal_ID, vobjID)
    End Sub
End Class
