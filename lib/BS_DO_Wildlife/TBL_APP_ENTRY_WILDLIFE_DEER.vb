''' <summary>Reads and writes rows of the APP_ENTRY_WILDLIFE_DEER table.</summary>
Public Class TBL_APP_ENTRY_WILDLIFE_DEER
    Inherits TBL_Base(Of DS_APP_ENTRY_WILDLIFE_DEER)

    ''' <summary>
    ''' The table name is put into every statement TBL_Base builds for this class.
    ''' </summary>
    Public Sub New()
        MyBase.New("APP_ENTRY_WILDLIFE_DEER")
    End Sub

    ''' <summary>Inserts the row when vbolInsert is True, else updates the row of the same key.</summary>
    Public Sub InsertUpdate(ByVal vobjENTRY_ID As Object, ByVal vobjENTRY_TYPEDEER_ID As Object, ByVal vobjJOURNAL_ID As Object, ByVal vobjLOCATION_ID As Object, ByVal vobjOCCASION_ID As Object, ByVal vobjOCCASION_JOURNAL_ID As Object, ByVal vobjPROPERTY_ID As Object, ByVal vobjPROPERTY_JOURNAL_ID As Object, ByVal vobjWEAPON_ID As Object, ByVal vobjWEAPON_JOURNAL_ID As Object, ByVal vbolInsert As Boolean)
        ' The keys are listed JOURNAL_ID then ENTRY_ID, the reverse of the column order. Save
        ' finds each key by name in the column list, so this order only sets the order of the
        ' WHERE conditions. On update, the other eight columns are SET.
        Save(New String() {"ENTRY_ID", "ENTRY_TYPEDEER_ID", "JOURNAL_ID", "LOCATION_ID", "OCCASION_ID", "OCCASION_JOURNAL_ID", "PROPERTY_ID", "PROPERTY_JOURNAL_ID", "WEAPON_ID", "WEAPON_JOURNAL_ID"}, _
            New String() {"JOURNAL_ID", "ENTRY_ID"}, _
            New Object() {vobjENTRY_ID, vobjENTRY_TYPEDEER_ID, vobjJOURNAL_ID, vobjLOCATION_ID, vobjOCCASION_ID, vobjOCCASION_JOURNAL_ID, vobjPROPERTY_ID, vobjPROPERTY_JOURNAL_ID, vobjWEAPON_ID, vobjWEAPON_JOURNAL_ID}, vbolInsert)
    End Sub
End Class
