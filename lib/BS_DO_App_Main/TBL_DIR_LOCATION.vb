''' <summary>Reads and writes rows of the DIR_LOCATION table.</summary>
Public Class TBL_DIR_LOCATION
    Inherits TBL_Base(Of DS_DIR_LOCATION)

    Public Sub New()
        MyBase.New("DIR_LOCATION")
    End Sub

    ''' <summary>
    ''' Each key left as Nothing drops out of the WHERE clause. Populate(3, Nothing) reads every
    ''' location of journal 3, and Populate(Nothing, Nothing) reads the whole table.
    ''' </summary>
    Public Sub Populate(ByVal vobjJOURNAL_ID As Object, ByVal vobjLOCATION_ID As Object)
        Fill(New String() {"JOURNAL_ID", "LOCATION_ID"}, New Object() {vobjJOURNAL_ID, vobjLOCATION_ID})
    End Sub

    ''' <summary>Inserts the row when vbolInsert is True, else updates the row of the same key.</summary>
    Public Sub InsertUpdate(ByVal vobjJOURNAL_ID As Object, ByVal vobjLATITUDE As Object, ByVal vobjLOCATION_ID As Object, ByVal vobjLOCATION_NAME As Object, ByVal vobjLONGITUDE As Object, ByVal vobjNOTES As Object, ByVal vobjPROPERTY_ID As Object, ByVal vobjPROPERTY_JOURNAL_ID As Object, ByVal vobjTYPELOCATION_ID As Object, ByVal vbolInsert As Boolean)
        ' JOURNAL_ID and LOCATION_ID pick the row on update, and the other seven columns are SET.
        ' An update therefore cannot move a location to another key.
        Save(New String() {"JOURNAL_ID", "LATITUDE", "LOCATION_ID", "LOCATION_NAME", "LONGITUDE", "NOTES", "PROPERTY_ID", "PROPERTY_JOURNAL_ID", "TYPELOCATION_ID"}, _
            New String() {"JOURNAL_ID", "LOCATION_ID"}, _
            New Object() {vobjJOURNAL_ID, vobjLATITUDE, vobjLOCATION_ID, vobjLOCATION_NAME, vobjLONGITUDE, vobjNOTES, vobjPROPERTY_ID, vobjPROPERTY_JOURNAL_ID, vobjTYPELOCATION_ID}, vbolInsert)
    End Sub

    Public Sub Delete(ByVal vobjJOURNAL_ID As Object, ByVal vobjLOCATION_ID As Object)
        ' A Nothing key widens the delete the same way, so Delete(3, Nothing) removes all of
        ' journal 3's locations.
        Remove(New String() {"JOURNAL_ID", "LOCATION_ID"}, New Object() {vobjJOURNAL_ID, vobjLOCATION_ID})
    End Sub

    Public Function GetNextPrimaryKey(ByVal vobjJOURNAL_ID As Object) As Object
        ' If journal 3 holds LOCATION_ID 1, 2 and 5, the result is 6. A journal with no locations
        ' gets 1.
        Return NextKey("LOCATION_ID", New String() {"JOURNAL_ID"}, New Object() {vobjJOURNAL_ID})
    End Function
End Class
