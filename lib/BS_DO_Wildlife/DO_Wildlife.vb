''' <summary>
''' The album's image search over the deer observations of a journal.
''' </summary>
Public Class DO_Wildlife
    Public Function GetImages_WildlifeSearch_Count(ByVal vobjJOURNAL_ID As Object, ByVal vobjAGE As Object, ByVal vobjANTLERSCORE_MAX As Object, ByVal vobjANTLERSCORE_MIN As Object, ByVal vobjDateStart As Object, ByVal vobjDateEnd As Object, ByVal vobjTypeEntry As Object, ByVal vobjLOCATION_ID As Object, ByVal vobjPERSON_ID As Object, ByVal vobjPERSON_JOURNAL_ID As Object, ByVal vobjPROPERTY_ID As Object, ByVal vobjPROPERTY_JOURNAL_ID As Object, ByVal vobjSEX As Object, ByVal vobjTRACKINGNO_ID As Object, ByVal vobjTRACKINGNO_JOURNAL_ID As Object, ByVal vobjWILDLIFETYPE_ID As Object, ByVal vobjWILDLIFETYPE_JOURNAL_ID As Object) As Long
        Throw New NotImplementedException("The album program (mdpMainDD): start, pages, search, load, print, open an entry")
    End Function

    Public Sub GetImages_WildlifeSearch(ByVal vbolReverseOrderBy As Boolean, ByVal vbolIncludeRec As Boolean, ByVal vintCOUNT As Integer, ByVal vobjENTRY_ID As Object, ByVal vobjIMAGE_ID As Object, ByVal vobjJOURNAL_ID As Object, ByVal vobjAGE As Object, ByVal vobjANTLERSCORE_MAX As Object, ByVal vobjANTLERSCORE_MIN As Object, ByVal vobjDateStart As Object, ByVal vobjDateEnd As Object, ByVal vobjTypeEntry As Object, ByVal vobjLOCATION_ID As Object, ByVal vobjPERSON_ID As Object, ByVal vobjPERSON_JOURNAL_ID As Object, ByVal vobjPROPERTY_ID As Object, ByVal vobjPROPERTY_JOURNAL_ID As Object, ByVal vobjSEX As Object, ByVal vobjTRACKINGNO_ID As Object, ByVal vobjTRACKINGNO_JOURNAL_ID As Object, ByVal vobjWILDLIFETYPE_ID As Object, ByVal vobjWILDLIFETYPE_JOURNAL_ID As Object, ByRef robjDataSet As DataSet)
        Throw New NotImplementedException("The album program (mdpMainDD): start, pages, search, load, print, open an entry")
    End Sub
End Class
