''' <summary>Reads and writes rows of the DIR_PERSON table.</summary>
Public Class TBL_DIR_PERSON
    Inherits TBL_Base(Of DS_DIR_PERSON)

    Public Sub New()
        MyBase.New("DIR_PERSON")
    End Sub

    ''' <summary>
    ''' Nothing for PERSON_ID reads all of the journal's people. Nothing for both reads every row of
    ''' DIR_PERSON.
    ''' </summary>
    Public Sub Populate(ByVal vobjJOURNAL_ID As Object, ByVal vobjPERSON_ID As Object)
        Fill(New String() {"JOURNAL_ID", "PERSON_ID"}, New Object() {vobjJOURNAL_ID, vobjPERSON_ID})
    End Sub

    ''' <summary>Inserts the row when vbolInsert is True, else updates the row of the same key.</summary>
    Public Sub InsertUpdate(ByVal vobjEMAIL As Object, ByVal vobjFIRST_NAME As Object, ByVal vobjJOURNAL_ID As Object, ByVal vobjLAST_NAME As Object, ByVal vobjNOTES As Object, ByVal vobjPERSON_ID As Object, ByVal vobjPHONE As Object, ByVal vbolInsert As Boolean)
        ' The key is JOURNAL_ID with PERSON_ID. On update, EMAIL, FIRST_NAME, LAST_NAME, NOTES and
        ' PHONE are rewritten from the values passed.
        Save(New String() {"EMAIL", "FIRST_NAME", "JOURNAL_ID", "LAST_NAME", "NOTES", "PERSON_ID", "PHONE"}, _
            New String() {"JOURNAL_ID", "PERSON_ID"}, _
            New Object() {vobjEMAIL, vobjFIRST_NAME, vobjJOURNAL_ID, vobjLAST_NAME, vobjNOTES, vobjPERSON_ID, vobjPHONE}, vbolInsert)
    End Sub

    Public Sub Delete(ByVal vobjJOURNAL_ID As Object, ByVal vobjPERSON_ID As Object)
        ' Leaving PERSON_ID as Nothing deletes every person of the journal.
        Remove(New String() {"JOURNAL_ID", "PERSON_ID"}, New Object() {vobjJOURNAL_ID, vobjPERSON_ID})
    End Sub

    Public Function GetNextPrimaryKey(ByVal vobjJOURNAL_ID As Object) As Object
        ' Person keys count per journal: the result is MAX(PERSON_ID) + 1 over that journal only,
        ' or 1 when it has none.
        Return NextKey("PERSON_ID", New String() {"JOURNAL_ID"}, New Object() {vobjJOURNAL_ID})
    End Function
End Class
