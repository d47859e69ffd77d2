''' <summary>Reads and writes rows of the APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_MI_BUCK table.</summary>
Public Class TBL_APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_MI_BUCK
    Inherits TBL_Base(Of DS_APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_MI_BUCK)

    ''' <summary>
    ''' Hands the table name to TBL_Base; it must name the table whose columns the methods below
    ''' list.
    ''' </summary>
    Public Sub New()
        MyBase.New("APP_ENTRY_WILDLIFE_DEER_OBSERVATIONS_MI_BUCK")
    End Sub

    ''' <summary>
    ''' Three names and three values, paired by position; unlike the observations table, there are
    ''' no optional tracking values here.
    ''' </summary>
    Public Sub Populate(ByVal vobjENTRY_ID As Object, ByVal vobjIMAGE_ID As Object, ByVal vobjJOURNAL_ID As Object)
        Fill(New String() {"ENTRY_ID", "IMAGE_ID", "JOURNAL_ID"}, New Object() {vobjENTRY_ID, vobjIMAGE_ID, vobjJOURNAL_ID})
    End Sub

    ''' <summary>Inserts the row when vbolInsert is True, else updates the row of the same key.</summary>
    Public Sub InsertUpdate(ByVal vobjANTLER_BC_UNOFFICIAL As Object, ByVal vobjANTLER_POINTS_LEFT As Object, ByVal vobjANTLER_POINTS_RIGHT As Object, ByVal vobjANTLER_SPREAD_INSIDE As Object, ByVal vobjBODY_CONDITION As Object, ByVal vobjBODY_WEIGHT_ESTIMATED As Object, ByVal vobjENTRY_ID As Object, ByVal vobjHARVEST_ENTRY_ID As Object, ByVal vobjHARVEST_IMAGE_ID As Object, ByVal vobjMI_BUCK_ID As Object, ByVal vobjOBSERVATION_JOURNAL_ID As Object, ByVal vobjOBSERVATION_DEER_ID As Object, ByVal vobjIMAGE_ID As Object, ByVal vobjJOURNAL_ID As Object, ByVal vbolInsert As Boolean)
        ' The fourteen names and fourteen values pair by position. Only JOURNAL_ID, ENTRY_ID and
        ' IMAGE_ID pick the row on update, so MI_BUCK_ID and the OBSERVATION_ and HARVEST_
        ' references are ordinary columns that an update overwrites.
        Save(New String() {"ANTLER_BC_UNOFFICIAL", "ANTLER_POINTS_LEFT", "ANTLER_POINTS_RIGHT", "ANTLER_SPREAD_INSIDE", "BODY_CONDITION", "BODY_WEIGHT_ESTIMATED", "ENTRY_ID", "HARVEST_ENTRY_ID", "HARVEST_IMAGE_ID", "MI_BUCK_ID", "OBSERVATION_JOURNAL_ID", "OBSERVATION_DEER_ID", "IMAGE_ID", "JOURNAL_ID"}, _
            New String() {"JOURNAL_ID", "ENTRY_ID", "IMAGE_ID"}, _
            New Object() {vobjANTLER_BC_UNOFFICIAL, vobjANTLER_POINTS_LEFT, vobjANTLER_POINTS_RIGHT, vobjANTLER_SPREAD_INSIDE, vobjBODY_CONDITION, vobjBODY_WEIGHT_ESTIMATED, vobjENTRY_ID, vobjHARVEST_ENTRY_ID, vobjHARVEST_IMAGE_ID, vobjMI_BUCK_ID, vobjOBSERVATION_JOURNAL_ID, vobjOBSERVATION_DEER_ID, vobjIMAGE_ID, vobjJOURNAL_ID}, vbolInsert)
    End Sub
End Class
