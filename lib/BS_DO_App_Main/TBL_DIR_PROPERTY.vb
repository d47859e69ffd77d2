''' <summary>Reads and writes rows of the DIR_PROPERTY table.</summary>
Public Class TBL_DIR_PROPERTY
    Inherits TBL_Base(Of DS_DIR_PROPERTY)

    Public Sub New()
        MyBase.New("DIR_PROPERTY")
    End Sub

    ''' <summary>
    ''' A key passed as Nothing or DBNull is left out of the filter. One journal's properties can be
    ''' read by giving PROPERTY_ID as Nothing.
    ''' </summary>
    Public Sub Populate(ByVal vobjJOURNAL_ID As Object, ByVal vobjPROPERTY_ID As Object)
        Fill(New String() {"JOURNAL_ID", "PROPERTY_ID"}, New Object() {vobjJOURNAL_ID, vobjPROPERTY_ID})
    End Sub

    ''' <summary>Inserts the row when vbolInsert is True, else updates the row of the same key.</summary>
    Public Sub InsertUpdate(ByVal vobjACRES As Object, ByVal vobjADDRESS As Object, ByVal vobjCITY As Object, ByVal vobjJOURNAL_ID As Object, ByVal vobjLATITUDE As Object, ByVal vobjLONGITUDE As Object, ByVal vobjNOTES As Object, ByVal vobjPROPERTY_ID As Object, ByVal vobjPROPERTY_NAME As Object, ByVal vobjSTATE As Object, ByVal vbolInsert As Boolean)
        ' Inserts write all ten columns. Updates find the row by JOURNAL_ID and PROPERTY_ID and
        ' SET the other eight, ACRES through STATE.
        Save(New String() {"ACRES", "ADDRESS", "CITY", "JOURNAL_ID", "LATITUDE", "LONGITUDE", "NOTES", "PROPERTY_ID", "PROPERTY_NAME", "STATE"}, _
            New String() {"JOURNAL_ID", "PROPERTY_ID"}, _
            New Object() {vobjACRES, vobjADDRESS, vobjCITY, vobjJOURNAL_ID, vobjLATITUDE, vobjLONGITUDE, vobjNOTES, vobjPROPERTY_ID, vobjPROPERTY_NAME, vobjSTATE}, vbolInsert)
    End Sub

    Public Sub Delete(ByVal vobjJOURNAL_ID As Object, ByVal vobjPROPERTY_ID As Object)
        ' With PROPERTY_ID as Nothing, every property of the journal is deleted.
        Remove(New String() {"JOURNAL_ID", "PROPERTY_ID"}, New Object() {vobjJOURNAL_ID, vobjPROPERTY_ID})
    End Sub

    Public Function GetNextPrimaryKey(ByVal vobjJOURNAL_ID As Object) As Object
        ' A journal holding PROPERTY_ID 4 and 9 yields 10. The numbering restarts for each
        ' journal.
        Return NextKey("PROPERTY_ID", New String() {"JOURNAL_ID"}, New Object() {vobjJOURNAL_ID})
    End Function
End Class
