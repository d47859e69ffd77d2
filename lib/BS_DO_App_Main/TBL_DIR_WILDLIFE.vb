''' <summary>Reads and writes rows of the DIR_WILDLIFE table.</summary>
Public Class TBL_DIR_WILDLIFE
    Inherits TBL_Base(Of DS_DIR_WILDLIFE)

    Public Sub New()
        MyBase.New("DIR_WILDLIFE")
    End Sub

    ''' <summary>
    ''' Reads one animal when both keys are given, or all of a journal's wildlife when WILDLIFE_ID
    ''' is Nothing.
    ''' </summary>
    Public Sub Populate(ByVal vobjJOURNAL_ID As Object, ByVal vobjWILDLIFE_ID As Object)
        Fill(New String() {"JOURNAL_ID", "WILDLIFE_ID"}, New Object() {vobjJOURNAL_ID, vobjWILDLIFE_ID})
    End Sub

    ''' <summary>Inserts the row when vbolInsert is True, else updates the row of the same key.</summary>
    Public Sub InsertUpdate(ByVal vobjDESCRIPTION As Object, ByVal vobjJOURNAL_ID As Object, ByVal vobjWILDLIFE_ID As Object, ByVal vobjWILDLIFE_NAME As Object, ByVal vbolInsert As Boolean)
        ' The row is located by JOURNAL_ID and WILDLIFE_ID. DESCRIPTION and WILDLIFE_NAME are the
        ' only columns an update changes.
        Save(New String() {"DESCRIPTION", "JOURNAL_ID", "WILDLIFE_ID", "WILDLIFE_NAME"}, _
            New String() {"JOURNAL_ID", "WILDLIFE_ID"}, _
            New Object() {vobjDESCRIPTION, vobjJOURNAL_ID, vobjWILDLIFE_ID, vobjWILDLIFE_NAME}, vbolInsert)
    End Sub

    Public Sub Delete(ByVal vobjJOURNAL_ID As Object, ByVal vobjWILDLIFE_ID As Object)
        ' Nothing for WILDLIFE_ID deletes all wildlife rows of the journal.
        Remove(New String() {"JOURNAL_ID", "WILDLIFE_ID"}, New Object() {vobjJOURNAL_ID, vobjWILDLIFE_ID})
    End Sub

    Public Function GetNextPrimaryKey(ByVal vobjJOURNAL_ID As Object) As Object
        ' Only reads MAX(WILDLIFE_ID) + 1 within the journal; nothing is written until
        ' InsertUpdate inserts a row with it.
        Return NextKey("WILDLIFE_ID", New String() {"JOURNAL_ID"}, New Object() {vobjJOURNAL_ID})
    End Function
End Class
