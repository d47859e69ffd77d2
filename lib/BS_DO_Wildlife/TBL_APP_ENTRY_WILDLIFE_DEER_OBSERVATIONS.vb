''' <summary>Reads and writes rows of the APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS table.</summary>
Public Class TBL_APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS
    Inherits TBL_Base(Of DS_APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS)

    ''' <summary>
    ''' Hands the table name to TBL_Base; it must name the table that the column names below belong
    ''' to.
    ''' </summary>
    Public Sub New()
        MyBase.New("APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS")
    End Sub

    ''' <summary>
    ''' Passes five column names with five values, paired by position. The two tracking values
    ''' default to Nothing but are still passed, so Fill always receives all five pairs. What Fill
    ''' does with a Nothing value decides whether the tracking columns narrow the read.
    ''' </summary>
    Public Sub Populate(ByVal vobjENTRY_ID As Object, ByVal vobjIMAGE_ID As Object, ByVal vobjJOURNAL_ID As Object, Optional ByVal vobjTRACKINGNO_ID As Object = Nothing, Optional ByVal vobjTRACKINGNO_JOURNAL_ID As Object = Nothing)
        Fill(New String() {"ENTRY_ID", "IMAGE_ID", "JOURNAL_ID", "TRACKINGNO_ID", "TRACKINGNO_JOURNAL_ID"}, New Object() {vobjENTRY_ID, vobjIMAGE_ID, vobjJOURNAL_ID, vobjTRACKINGNO_ID, vobjTRACKINGNO_JOURNAL_ID})
    End Sub

    ''' <summary>Inserts the row when vbolInsert is True, else updates the row of the same key.</summary>
    Public Sub InsertUpdate(ByVal vobjCOMMENT_ID As Object, ByVal vobjENTRY_ID As Object, ByVal vobjESTIMATED_AGE As Object, ByVal vobjESTIMATED_AGE_WEEKS As Object, ByVal vobjGENDER As Object, ByVal vobjANTLER_BC_UNOFFICIAL As Object, ByVal vobjIMAGE_ID As Object, ByVal vobjJOURNAL_ID As Object, ByVal vobjMOVEMENT As Object, ByVal vobjNOTES As Object, ByVal vobjPERSON_ID As Object, ByVal vobjPERSON_JOURNAL_ID As Object, ByVal vobjSIGHTING_DISTANCE As Object, ByVal vobjTIME_OBSERVED As Object, ByVal vobjTRACKINGNO_ID As Object, ByVal vobjTRACKINGNO_JOURNAL_ID As Object, ByVal vbolInsert As Boolean)
        ' The sixteen names and sixteen values pair by position, so a new column must go at the
        ' same place in both lists. JOURNAL_ID, ENTRY_ID and IMAGE_ID appear in both the column
        ' list and the key list, and an update finds its row by those three alone.
        Save(New String() {"COMMENT_ID", "ENTRY_ID", "ESTIMATED_AGE", "ESTIMATED_AGE_WEEKS", "GENDER", "ANTLER_BC_UNOFFICIAL", "IMAGE_ID", "JOURNAL_ID", "MOVEMENT", "NOTES", "PERSON_ID", "PERSON_JOURNAL_ID", "SIGHTING_DISTANCE", "TIME_OBSERVED", "TRACKINGNO_ID", "TRACKINGNO_JOURNAL_ID"}, _
            New String() {"JOURNAL_ID", "ENTRY_ID", "IMAGE_ID"}, _
            New Object() {vobjCOMMENT_ID, vobjENTRY_ID, vobjESTIMATED_AGE, vobjESTIMATED_AGE_WEEKS, vobjGENDER, vobjANTLER_BC_UNOFFICIAL, vobjIMAGE_ID, vobjJOURNAL_ID, vobjMOVEMENT, vobjNOTES, vobjPERSON_ID, vobjPERSON_JOURNAL_ID, vobjSIGHTING_DISTANCE, vobjTIME_OBSERVED, vobjTRACKINGNO_ID, vobjTRACKINGNO_JOURNAL_ID}, vbolInsert)
    End Sub
End Class
