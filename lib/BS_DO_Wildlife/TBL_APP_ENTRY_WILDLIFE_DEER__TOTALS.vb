''' <summary>Reads and writes rows of the APP_ENTRY_WILDLIFE_DEER__TOTALS table.</summary>
Public Class TBL_APP_ENTRY_WILDLIFE_DEER__TOTALS
    Inherits TBL_Base(Of DS_APP_ENTRY_WILDLIFE_DEER__TOTALS)

    Public Sub New()
        MyBase.New("APP_ENTRY_WILDLIFE_DEER__TOTALS")
    End Sub

    ''' <summary>Inserts the row when vbolInsert is True, else updates the row of the same key.</summary>
    Public Sub InsertUpdate(ByVal vobjAGE As Object, ByVal vobjENTRY_ID As Object, ByVal vobjGENDER As Object, ByVal vobjJOURNAL_ID As Object, ByVal vobjLOCATION_ID As Object, ByVal vobjLOCATION_JOURNAL_ID As Object, ByVal vobjNO_ANTLERED As Object, ByVal vobjNO_ANTLERLESS As Object, ByVal vobjNO_FAWNS As Object, ByVal vobjNO_UNKNOWN As Object, ByVal vobjNUMBER_OBSERVED As Object, ByVal vobjTIME_OBSERVED As Object, ByVal vobjTOTAL_ID As Object, ByVal vbolInsert As Boolean)
        ' Thirteen names and thirteen values pair by position. The key here is JOURNAL_ID,
        ' ENTRY_ID and TOTAL_ID, so one entry can hold several total rows, told apart by TOTAL_ID.
        Save(New String() {"AGE", "ENTRY_ID", "GENDER", "JOURNAL_ID", "LOCATION_ID", "LOCATION_JOURNAL_ID", "NO_ANTLERED", "NO_ANTLERLESS", "NO_FAWNS", "NO_UNKNOWN", "NUMBER_OBSERVED", "TIME_OBSERVED", "TOTAL_ID"}, _
            New String() {"JOURNAL_ID", "ENTRY_ID", "TOTAL_ID"}, _
            New Object() {vobjAGE, vobjENTRY_ID, vobjGENDER, vobjJOURNAL_ID, vobjLOCATION_ID, vobjLOCATION_JOURNAL_ID, vobjNO_ANTLERED, vobjNO_ANTLERLESS, vobjNO_FAWNS, vobjNO_UNKNOWN, vobjNUMBER_OBSERVED, vobjTIME_OBSERVED, vobjTOTAL_ID}, vbolInsert)
    End Sub

    ''' <summary>
    ''' Asks NextKey for a TOTAL_ID given the other two key columns, ENTRY_ID and JOURNAL_ID. A new
    ''' total thus gets its key within its entry and journal before InsertUpdate is called with
    ''' vbolInsert True.
    ''' </summary>
    Public Function GetNextPrimaryKey(ByVal vobjENTRY_ID As Object, ByVal vobjJOURNAL_ID As Object) As Object
        Return NextKey("TOTAL_ID", New String() {"ENTRY_ID", "JOURNAL_ID"}, New Object() {vobjENTRY_ID, vobjJOURNAL_ID})
    End Function
End Class
