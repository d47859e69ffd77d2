''' <summary>Reads and writes rows of the APP_ENTRY_JOURNAL table.</summary>
Public Class TBL_APP_ENTRY_JOURNAL
    Inherits TBL_Base(Of DS_APP_ENTRY_JOURNAL)

    ''' <summary>
    ''' The table name passed to TBL_Base must match the name the DS_APP_ENTRY_JOURNAL data set
    ''' gives its table.
    ''' </summary>
    Public Sub New()
        MyBase.New("APP_ENTRY_JOURNAL")
    End Sub

    Public Sub Populate(ByVal vobjENTRY_DATE As Object, ByVal vobjENTRY_ID As Object, ByVal vobjJOURNAL_ID As Object)
        ' Column names and values are paired by position. Reordering one array without the other
        ' filters on the wrong columns.
        Fill(New String() {"ENTRY_DATE", "ENTRY_ID", "JOURNAL_ID"}, New Object() {vobjENTRY_DATE, vobjENTRY_ID, vobjJOURNAL_ID})
    End Sub

    ''' <summary>Inserts the row when vbolInsert is True, else updates the row of the same key.</summary>
    Public Sub InsertUpdate(ByVal vobjDATE_CREATED As Object, ByVal vobjDATE_MODIFIED As Object, ByVal vobjENTRY_DATE As Object, ByVal vobjENTRY_DESC As Object, ByVal vobjENTRY_FLAG_BACKUP As Object, ByVal vobjENTRY_ID As Object, ByVal vobjENTRY_SEQ As Object, ByVal vobjJOURNAL_ID As Object, ByVal vobjNOTES As Object, ByVal vobjTYPEENTRY_ID As Object, ByVal vbolInsert As Boolean)
        ' The third array must follow the first position by position, so a column added to one
        ' must be added to the other at the same index. The second array names only the key
        ' columns, JOURNAL_ID and ENTRY_ID.
        Save(New String() {"DATE_CREATED", "DATE_MODIFIED", "ENTRY_DATE", "ENTRY_DESC", "ENTRY_FLAG_BACKUP", "ENTRY_ID", "ENTRY_SEQ", "JOURNAL_ID", "NOTES", "TYPEENTRY_ID"}, _
            New String() {"JOURNAL_ID", "ENTRY_ID"}, _
            New Object() {vobjDATE_CREATED, vobjDATE_MODIFIED, vobjENTRY_DATE, vobjENTRY_DESC, vobjENTRY_FLAG_BACKUP, vobjENTRY_ID, vobjENTRY_SEQ, vobjJOURNAL_ID, vobjNOTES, vobjTYPEENTRY_ID}, vbolInsert)
    End Sub

    Public Function GetNextPrimaryKey(ByVal vobjJOURNAL_ID As Object) As Object
        ' Asks NextKey for an ENTRY_ID, passing JOURNAL_ID and its value as the only column and
        ' value it is given alongside.
        Return NextKey("ENTRY_ID", New String() {"JOURNAL_ID"}, New Object() {vobjJOURNAL_ID})
    End Function
End Class
