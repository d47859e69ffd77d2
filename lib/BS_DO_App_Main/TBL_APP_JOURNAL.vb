''' <summary>Reads and writes rows of the APP_JOURNAL table.</summary>
Public Class TBL_APP_JOURNAL
    Inherits TBL_Base(Of DS_APP_JOURNAL)

    Public Sub New()
        ' The name must match the APP_JOURNAL table in DS_APP_JOURNAL, which receives the filled
        ' rows.
        MyBase.New("APP_JOURNAL")
    End Sub

    Public Sub Populate(ByVal vobjJOURNAL_ID As Object)
        ' Passes the single key column with its value, paired by position.
        Fill(New String() {"JOURNAL_ID"}, New Object() {vobjJOURNAL_ID})
    End Sub

    ''' <summary>Inserts the row when vbolInsert is True, else updates the row of the same key.</summary>
    Public Sub InsertUpdate(ByVal vobjADDRESS_CITY As Object, ByVal vobjADDRESS_STATE As Object, ByVal vobjADDRESS_STREET As Object, ByVal vobjDATE_CREATED As Object, ByVal vobjDATE_LC As Object, ByVal vobjOWNER_EMAIL As Object, ByVal vobjOWNER_FIRSTNAME As Object, ByVal vobjOWNER_LASTNAME As Object, ByVal vobjIMAGE_ID As Object, ByVal vobjIMAGE_JOURNAL_ID As Object, ByVal vobjJOURNAL_DESC As Object, ByVal vobjPROPERTY_ID As Object, ByVal vobjPROPERTY_JOURNAL_ID As Object, ByVal vobjCOMMENT As Object, ByVal vobjJOURNAL_ID As Object, ByVal vobjNAME_OF_JOURNAL As Object, ByVal vobjPASSWORD As Object, ByVal vobjTYPEJOURNAL_ID As Object, ByVal vbolInsert As Boolean)
        ' The column list is not alphabetical, so each value must sit at the same index as its
        ' column. For example, the 15th value, vobjJOURNAL_ID, goes with the 15th column,
        ' JOURNAL_ID. Inserting a column means inserting its value at the same index. JOURNAL_ID
        ' is the only key column.
        Save(New String() {"ADDRESS_CITY", "ADDRESS_STATE", "ADDRESS_STREET", "DATE_CREATED", "DATE_LC", "OWNER_EMAIL", "OWNER_FIRSTNAME", "OWNER_LASTNAME", "IMAGE_ID", "IMAGE_JOURNAL_ID", "JOURNAL_DESC", "PROPERTY_ID", "PROPERTY_JOURNAL_ID", "COMMENT", "JOURNAL_ID", "NAME_OF_JOURNAL", "PASSWORD", "TYPEJOURNAL_ID"}, _
            New String() {"JOURNAL_ID"}, _
            New Object() {vobjADDRESS_CITY, vobjADDRESS_STATE, vobjADDRESS_STREET, vobjDATE_CREATED, vobjDATE_LC, vobjOWNER_EMAIL, vobjOWNER_FIRSTNAME, vobjOWNER_LASTNAME, vobjIMAGE_ID, vobjIMAGE_JOURNAL_ID, vobjJOURNAL_DESC, vobjPROPERTY_ID, vobjPROPERTY_JOURNAL_ID, vobjCOMMENT, vobjJOURNAL_ID, vobjNAME_OF_JOURNAL, vobjPASSWORD, vobjTYPEJOURNAL_ID}, vbolInsert)
    End Sub

    Public Function GetNextPrimaryKey() As Object
        ' The empty arrays give NextKey no column to narrow by, unlike the entry table, which
        ' passes JOURNAL_ID.
        Return NextKey("JOURNAL_ID", New String() {}, New Object() {})
    End Function
End Class
