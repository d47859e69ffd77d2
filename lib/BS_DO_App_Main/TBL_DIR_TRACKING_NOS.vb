''' <summary>Reads and writes rows of the DIR_TRACKING_NOS table.</summary>
Public Class TBL_DIR_TRACKING_NOS
    Inherits TBL_Base(Of DS_DIR_TRACKING_NOS)

    Public Sub New()
        MyBase.New("DIR_TRACKING_NOS")
    End Sub

    ''' <summary>
    ''' TRACKINGNO_ID as Nothing reads every tracking number row of the journal.
    ''' </summary>
    Public Sub Populate(ByVal vobjJOURNAL_ID As Object, ByVal vobjTRACKINGNO_ID As Object)
        Fill(New String() {"JOURNAL_ID", "TRACKINGNO_ID"}, New Object() {vobjJOURNAL_ID, vobjTRACKINGNO_ID})
    End Sub

    ''' <summary>Inserts the row when vbolInsert is True, else updates the row of the same key.</summary>
    Public Sub InsertUpdate(ByVal vobjDESCRIPTION As Object, ByVal vobjJOURNAL_ID As Object, ByVal vobjTRACKINGNO_ID As Object, ByVal vobjTRACKING_NO As Object, ByVal vobjTYPETRACKINGNO_ID As Object, ByVal vbolInsert As Boolean)
        ' TRACKINGNO_ID is the key together with JOURNAL_ID. TRACKING_NO is an ordinary column and
        ' is SET on update along with DESCRIPTION and TYPETRACKINGNO_ID.
        Save(New String() {"DESCRIPTION", "JOURNAL_ID", "TRACKINGNO_ID", "TRACKING_NO", "TYPETRACKINGNO_ID"}, _
            New String() {"JOURNAL_ID", "TRACKINGNO_ID"}, _
            New Object() {vobjDESCRIPTION, vobjJOURNAL_ID, vobjTRACKINGNO_ID, vobjTRACKING_NO, vobjTYPETRACKINGNO_ID}, vbolInsert)
    End Sub

    Public Sub Delete(ByVal vobjJOURNAL_ID As Object, ByVal vobjTRACKINGNO_ID As Object)
        ' With TRACKINGNO_ID as Nothing, the delete removes all of the journal's rows.
        Remove(New String() {"JOURNAL_ID", "TRACKINGNO_ID"}, New Object() {vobjJOURNAL_ID, vobjTRACKINGNO_ID})
    End Sub

    Public Function GetNextPrimaryKey(ByVal vobjJOURNAL_ID As Object) As Object
        ' A journal whose highest TRACKINGNO_ID is 7 gets 8. One with no rows gets 1.
        Return NextKey("TRACKINGNO_ID", New String() {"JOURNAL_ID"}, New Object() {vobjJOURNAL_ID})
    End Function
End Class
