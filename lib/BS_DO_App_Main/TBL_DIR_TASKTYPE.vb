''' <summary>Reads and writes rows of the DIR_TASKTYPE table.</summary>
Public Class TBL_DIR_TASKTYPE
    Inherits TBL_Base(Of DS_DIR_TASKTYPE)

    Public Sub New()
        MyBase.New("DIR_TASKTYPE")
    End Sub

    ''' <summary>
    ''' Either value may be Nothing to widen the read. With both Nothing, all task types of all
    ''' journals are read.
    ''' </summary>
    Public Sub Populate(ByVal vobjJOURNAL_ID As Object, ByVal vobjTASKTYPE_ID As Object)
        Fill(New String() {"JOURNAL_ID", "TASKTYPE_ID"}, New Object() {vobjJOURNAL_ID, vobjTASKTYPE_ID})
    End Sub

    ''' <summary>Inserts the row when vbolInsert is True, else updates the row of the same key.</summary>
    Public Sub InsertUpdate(ByVal vobjJOURNAL_ID As Object, ByVal vobjNOTES As Object, ByVal vobjTASKTYPE_DESC As Object, ByVal vobjTASKTYPE_ID As Object, ByVal vbolInsert As Boolean)
        ' On update only NOTES and TASKTYPE_DESC change; the two key columns locate the row.
        Save(New String() {"JOURNAL_ID", "NOTES", "TASKTYPE_DESC", "TASKTYPE_ID"}, _
            New String() {"JOURNAL_ID", "TASKTYPE_ID"}, _
            New Object() {vobjJOURNAL_ID, vobjNOTES, vobjTASKTYPE_DESC, vobjTASKTYPE_ID}, vbolInsert)
    End Sub

    Public Sub Delete(ByVal vobjJOURNAL_ID As Object, ByVal vobjTASKTYPE_ID As Object)
        ' Giving only the journal deletes all of its task types.
        Remove(New String() {"JOURNAL_ID", "TASKTYPE_ID"}, New Object() {vobjJOURNAL_ID, vobjTASKTYPE_ID})
    End Sub

    Public Function GetNextPrimaryKey(ByVal vobjJOURNAL_ID As Object) As Object
        ' The result is the highest TASKTYPE_ID in the journal plus one. IFNULL makes an empty
        ' journal start at 1.
        Return NextKey("TASKTYPE_ID", New String() {"JOURNAL_ID"}, New Object() {vobjJOURNAL_ID})
    End Function
End Class
